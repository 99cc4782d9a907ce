Imports System.Windows.Forms
Imports Xunit

Public Class VerifyServiceTests

    ''' <summary>
    ''' Runs a check on a control, closing every message box it opens; gives the check's answer
    ''' and how many boxes were shown.
    ''' </summary>
    Private Shared Function Check(ByVal Test As System.Func(Of Boolean), ByRef Shown As Integer) As Boolean
        Dim Count As Integer = 0
        Using T As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler T.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If TypeOf f Is Custom.MyMessageBox Then Count += 1 : f.Close()
                                   Next
                               End Sub
            T.Start()
            Dim Result As Boolean = Test()
            T.Stop()
            Shown = Count
            Return Result
        End Using
    End Function

    Private Shared Sub AssertAccepts(ByVal Test As System.Func(Of Boolean))
        Dim Shown As Integer
        Assert.True(Check(Test, Shown))
        Assert.Equal(0, Shown)
    End Sub

    Private Shared Sub AssertRejects(ByVal Test As System.Func(Of Boolean))
        Dim Shown As Integer
        Assert.False(Check(Test, Shown))
        Assert.Equal(1, Shown)
    End Sub

    Private Shared Function Box(ByVal Text As String) As TextBox
        Return New TextBox With {.Text = Text}
    End Function

    <Fact>
    Public Sub ControlChecks_AcceptGoodInput_AndShowAMessageOnBadInput()
        AssertAccepts(Function() Pub.Verify.IsNotEmptyInTextBox(Box(" x ")))
        AssertRejects(Function() Pub.Verify.IsNotEmptyInTextBox(Box("  ")))

        AssertAccepts(Function() Pub.Verify.IsEmailAddress(Box("alarm@example.com")))
        AssertRejects(Function() Pub.Verify.IsEmailAddress(Box("alarm.example.com")))

        AssertAccepts(Function() Pub.Verify.IsPureNumberOrEmptyInTextBox(Box("")))
        AssertRejects(Function() Pub.Verify.IsPureNumberOrEmptyInTextBox(Box("12a")))

        AssertAccepts(Function() Pub.Verify.IsPureNumberAndNotEmptyInTextBox(Box("0042")))
        AssertRejects(Function() Pub.Verify.IsPureNumberAndNotEmptyInTextBox(Box("")))

        AssertAccepts(Function() Pub.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(Box("65535"), 1, UInt16.MaxValue))
        AssertRejects(Function() Pub.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(Box("65536"), 1, UInt16.MaxValue))

        AssertAccepts(Function() Pub.Verify.IsPureNumberInRangeInTextBoxOrEmpty(Box("18446744073709551615"), 0, "18446744073709551615"))
        AssertRejects(Function() Pub.Verify.IsPureNumberInRangeInTextBoxOrEmpty(Box("18446744073709551616"), 0, "18446744073709551615"))

        AssertAccepts(Function() Pub.Verify.IsHexPureNumberInRangeInTextBoxOrEmpty(Box("FFFFFFFFFFFFFFFF"), 0, "18446744073709551615"))
        AssertRejects(Function() Pub.Verify.IsHexPureNumberInRangeInTextBoxOrEmpty(Box("12G4"), 0, "18446744073709551615"))

        AssertAccepts(Function() Pub.Verify.IsNumericInRangeInTextBoxAndNotEmpty(Box("255"), 0, 255))
        AssertRejects(Function() Pub.Verify.IsNumericInRangeInTextBoxAndNotEmpty(Box("256"), 0, 255))

        AssertAccepts(Function() Pub.Verify.IsPureNumberInRangeAndNotEmpty(Box("-127"), -127, 127))
        AssertRejects(Function() Pub.Verify.IsPureNumberInRangeAndNotEmpty(Box("-128"), -127, 127))

        AssertAccepts(Function() Pub.Verify.IsDatetimeInTextBoxOrEmpty(Box("2026-12-14")))
        AssertRejects(Function() Pub.Verify.IsDatetimeInTextBoxOrEmpty(Box("2026-13-14")))

        Using dgv As New DataGridView With {.SelectionMode = DataGridViewSelectionMode.FullRowSelect}
            dgv.Columns.Add("A", "A")
            dgv.Rows.Add("1")
            dgv.ClearSelection()
            AssertRejects(Function() Pub.Verify.IsRowsSelected(dgv))
            dgv.Rows(0).Selected = True
            AssertAccepts(Function() Pub.Verify.IsRowsSelected(dgv))
        End Using
    End Sub

    <Fact>
    Public Sub ValueChecks_AnswerWithoutAMessage()
        AssertAccepts(Function() Pub.Verify.IsPureNumberInRangeAndNotEmpty("125", -2, 125))
        Assert.False(Pub.Verify.IsPureNumberInRangeAndNotEmpty("126", -2, 125))
        Assert.False(Pub.Verify.IsPureNumberInRangeAndNotEmpty("1.5", -2, 125))

        AssertAccepts(Function() Pub.Verify.IsNumericInRangeAndNotEmpty("4294967295", 1, 4294967295))
        Assert.False(Pub.Verify.IsNumericInRangeAndNotEmpty("", 1, 4294967295))
        Assert.False(Pub.Verify.IsNumericInRangeAndNotEmpty("0", 1, 4294967295))

        AssertAccepts(Function() Pub.Verify.IsDatetime("2026-12-14 10:11:12"))
        Assert.False(Pub.Verify.IsDatetime("yesterday"))
    End Sub

    <Fact>
    Public Sub DateBox_WritesADateAsTheCalendarDoes_AndKeepsOneBeforeTheCalendarsFirstDay()
        Using f As New Form, DateBox As New Pub.TextboxDatetimeControl
            f.Controls.Add(DateBox)
            DateBox.Text = "2020-1-5"
            f.ValidateChildren()
            Assert.Equal("2020-01-05", DateBox.Text)
            ' 1700 is a date, but earlier than any the calendar can show.
            DateBox.Text = "1700-01-01"
            f.ValidateChildren()
            Assert.Equal("1700-01-01", DateBox.Text)
        End Using
    End Sub

End Class
