Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, never from the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form's cleanup runs whether or not disposing is set.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region

    Private m_bCusDC As Boolean = False    'CusDC
    Private m_bSpPriceAddCustDC As Boolean = False
    Private m_sPrintTitle As String = ""
    Private m_bPrintSpaceLine As Boolean = False 'Space line

End Class
