' Stand-in for Bluebird.BIP.Printer.Printer, the Bluebird BIP printer, as the BIP-1300 print
' routines call it. Printing goes to PrinterOut.txt (../PrinterOut.vb), device "Bluebird"; a job
' runs from Open to Close. PrintText style flags, as the routines add them up: &H1 bold and &H8
' heading emphasis give [B]; &H10 and &H20 (the enlarged title, &H3A = &H2 + &H8 + &H10 + &H20)
' give [L]; &H2 leaves no mark. Density, line spacing and font type leave no mark.
Public Enum OutputType
    OUTPUT_USB = 1
End Enum

Public Class Printer
    Private ReadOnly m_Out As New PrinterOut("Bluebird", False)
    Private m_bOpen As Boolean

    ' nOutput: 0 Bluetooth or OutputType.OUTPUT_USB; every port prints to PrinterOut.txt.
    Public Function Open(ByVal nOutput As Integer) As Boolean
        m_bOpen = PrinterOut.CanWrite("")
        If m_bOpen Then m_Out.BeginJob()
        Return m_bOpen
    End Function

    Public Sub SetDensity(ByVal nDensity As Integer)
    End Sub

    Public Sub SetLineSpacing(ByVal nSpacing As Integer)
    End Sub

    Public Sub RegisterFontType(ByVal nType As Integer)
    End Sub

    Public Sub PrintText(ByVal s As String, ByVal nStyle As Long)
        If m_bOpen Then m_Out.Text(s, (nStyle And &H9) <> 0, (nStyle And &H30) <> 0)
    End Sub

    ' Text is on paper as soon as PrintText returns.
    Public Sub WaitUntilPrintEnd()
    End Sub

    Public Sub Close()
        If m_bOpen Then m_Out.EndJob()
        m_bOpen = False
    End Sub
End Class
