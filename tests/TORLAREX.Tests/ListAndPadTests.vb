Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Taps on the lists and on the number pad's boxes, as Mono gets them from X.
''' </summary>
Public Class ListAndPadTests
    Public Sub New()
        TestSetup.Ready()
        g_nOcode = 1
        g_DBver = GetSqlValue("SELECT sdate FROM udate WHERE code = 2")
    End Sub

    ''' <summary>
    ''' A mouse-down and -up posted to the window under the point (the control, or its child showing
    ''' there), run through the program's message loop.
    ''' </summary>
    Private Shared Sub Tap(ByVal c As Control, ByVal pt As Point)
        Dim child As Control = c.GetChildAtPoint(pt, GetChildAtPointSkip.Invisible)
        If child IsNot Nothing Then c = child : pt -= New Size(child.Location)
        Dim tMsg As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
        Dim post As MethodInfo = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage",
            BindingFlags.Static Or BindingFlags.NonPublic, Nothing, {GetType(IntPtr), tMsg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
        For Each nMsg As Integer In {&H201, &H202} 'WM_LBUTTONDOWN, WM_LBUTTONUP
            post.Invoke(Nothing, {c.Handle, [Enum].ToObject(tMsg, nMsg), New IntPtr(1), New IntPtr(pt.Y << 16 Or pt.X)})
        Next
        Application.DoEvents()
    End Sub

    Private Shared Sub TapCell(ByVal dg As DataGrid, ByVal nRow As Integer, ByVal nCol As Integer)
        Dim r As Rectangle = dg.GetCellBounds(nRow, nCol)
        Tap(dg, New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
    End Sub

    ''' <summary>
    ''' Taps the box; each pad that opens is given sValue and 적용. Tells how many opened.
    ''' </summary>
    Private Shared Function TapPad(ByVal box As Control, ByVal sValue As String) As Integer
        Dim nPads As Integer = 0
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim pad As FrmNum = Application.OpenForms.OfType(Of FrmNum)().FirstOrDefault()
                                     If pad Is Nothing Then Return
                                     nPads += 1
                                     pad.TxtNum.Text = sValue
                                     pad.BtnApply.PerformClick()
                                 End Sub
            tmr.Start()
            Tap(box, New Point(3, 3))
        End Using
        Return nPads
    End Function

    <Fact>
    Public Sub AReloadedListPicksTheTappedRowAndNoneByItself()
        Dim frm As New FrmEntry
        frm.Show()
        frm.cbWhere.SelectedIndex = 2
        frm.BtnCustom.PerformClick()
        Dim sCustomer As String = frm.DGCustomer(0, 0).ToString
        TapCell(frm.DGCustomer, 0, 0)
        Assert.Equal(sCustomer, frm.txtCcode.Text)

        frm.BtnProduct.PerformClick()
        Dim sFirst As String = frm.DGProduct(1, 0).ToString
        TapCell(frm.DGProduct, 1, 1)
        Assert.Equal(sFirst, frm.txtPCode.Text)

        frm.txtPName.Text = "라면"
        frm.BtnProduct.PerformClick()
        Assert.True(frm.pnlProduct.Visible)
        Assert.Equal(sFirst, frm.txtPCode.Text)
        Dim sSecond As String = frm.DGProduct(1, 0).ToString
        Assert.NotEqual(sFirst, sSecond)
        TapCell(frm.DGProduct, 1, 1)
        Assert.Equal(sSecond, frm.txtPCode.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ThePadsValueLandsInTheBoxItWasOpenedFor()
        SetOptionValue("KeyNumView", "True")
        Option_Check()
        Try
            Dim frm As New FrmMove
            frm.Show()
            Assert.Equal(1, TapPad(frm.txtMoveNum, "3"))
            Assert.Equal(1, TapPad(frm.TxtBox, "1"))
            Assert.Equal("3", frm.txtMoveNum.Text)
            Assert.Equal("1", frm.TxtBox.Text)
            frm.Close()

            ' 재고실사 with no counts on the day: the pad's focus move to the empty count list.
            Dim silsa As New FrmSilsa
            silsa.Show()
            silsa.DTPstore.Value = New Date(2001, 1, 1)
            silsa.BtnSelect.PerformClick()
            Assert.False(TestSetup.ClosingMessageBoxes(Sub() Assert.Equal(1, TapPad(silsa.TxtBoxQnt, "2"))))
            Assert.Equal("2", silsa.TxtBoxQnt.Text)
            silsa.Close()
        Finally
            SetOptionValue("KeyNumView", "False")
            Option_Check()
        End Try
    End Sub

    ''' <summary>
    ''' 일계표 opens with its list empty and focused: the first tap on 조회 lists today's totals.
    ''' 매입 clears the list; a tap on it, then on 조회, lists the purchases' total row in the
    ''' screen's columns.
    ''' </summary>
    <Fact>
    Public Sub TheFirstTapOnAScreenWithAnEmptyListIsTaken()
        SqlExecute("INSERT INTO sale (ccode, cname, total, dealdate) VALUES ('3001', '사아상사', 3000, @p0)", Format(Now, "yyyy-MM-dd"))
        Dim frm As New FrmMisu2
        frm.Show()
        Application.DoEvents()
        Assert.True(frm.dgList.Focused)
        Tap(frm.btnSearch, New Point(3, 3))
        Assert.NotEqual(0, frm.dgList.VisibleRowCount)

        frm.CmbSB.SelectedIndex = 0
        Tap(frm.dgList, New Point(50, 50))
        Tap(frm.btnSearch, New Point(3, 3))
        Assert.Equal("합계", frm.dgList(0, 0))
        Assert.Equal(6, frm.dgList.TableStyles(0).GridColumnStyles.Count)
        frm.Close()
        ' 일계표's own test counts today's sales of 사아상사.
        SqlExecute("DELETE FROM sale WHERE ccode = '3001' AND total = 3000 AND dealdate = @p0", Format(Now, "yyyy-MM-dd"))
    End Sub
End Class
