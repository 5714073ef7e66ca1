Imports MJCharConvert_110

Public Class Form1Tests
    ''' <summary>
    ''' The form is shown inside Answer so a box opening at load cannot block; tests that must see
    ''' no box check the captions themselves.
    ''' </summary>
    Private Shared Function Shown() As Form1
        Dim f As New Form1()
        Answer(Sub() f.Show())
        Return f
    End Function

    <Fact>
    Public Sub Start_LoadsTheTablesWithoutAnErrorAndOpensAt700x400()
        Using f As New Form1()
            ' An empty caption list means no message box opened while the tables loaded.
            Assert.Empty(Answer(Sub() f.Show()))
            Assert.Equal(New Size(700, 400), f.Size)
        End Using
    End Sub

    <Fact>
    Public Sub StringConvert_GivesMJNumbersAndUCS()
        Using f = Shown()
            ' Traced: 高 gives MJ028901, the space stays a space, あ gives MJ100003, 辻 with U+E0102
            ' is one unit giving MJ025760, and 丂 and 一 with U+E0100 each give MJ999999; the UCS
            ' side writes the selector as the _E0102 suffix.
            f.tbMJString.Text = "高 あ辻" & Char.ConvertFromUtf32(&HE0102) & "丂一" & Char.ConvertFromUtf32(&HE0100)
            Assert.Empty(Answer(Sub() f.btMJStringConvert.PerformClick()))
            Assert.Equal("MJ028901 MJ100003MJ025760MJ999999MJ999999", f.tbMJNumber.Text)
            Assert.Equal("U+9AD8U+0020U+3042U+8FBB_E0102U+4E02U+4E00_E0100", f.tbUCS.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MJNumberConvert_GivesTextAndUCS()
        Using f = Shown()
            f.tbMJNumber.Text = "MJ028901MJ025760 MJ999999"
            Assert.Empty(Answer(Sub() f.btMJNumberUCSConvert.PerformClick()))
            ' MJ999999 comes back as 〓, U+3013, and the space between the numbers is kept.
            Assert.Equal("高辻" & Char.ConvertFromUtf32(&HE0102) & " 〓", f.tbMJString.Text)
            Assert.Equal("U+9AD8U+8FBB_E0102U+0020U+3013", f.tbUCS.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UCSConvert_GivesTextAndMJNumbers()
        Using f = Shown()
            f.tbUCS.Text = "U+9AD8U+8FBB_E0102U+4E02U+4E00_E0100"
            Assert.Empty(Answer(Sub() f.btMJNumberUCSConvert.PerformClick()))
            Assert.Equal("高辻" & Char.ConvertFromUtf32(&HE0102) & "丂一" & Char.ConvertFromUtf32(&HE0100), f.tbMJString.Text)
            ' 丂 and 一 with U+E0100 give MJ999999, while the text keeps both characters.
            Assert.Equal("MJ028901MJ025760MJ999999MJ999999", f.tbMJNumber.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Hentaigana_GoesToItsMJNumberAndBack()
        Using f = Shown()
            ' U+1B002 lies outside the BMP, so the text holds a surrogate pair that must convert
            ' as one character.
            f.tbMJString.Text = Char.ConvertFromUtf32(&H1B002)
            Assert.Empty(Answer(Sub() f.btMJStringConvert.PerformClick()))
            Assert.Equal("MJ090001", f.tbMJNumber.Text)
            ' The text box is emptied so the assertion below sees only what the reverse conversion
            ' writes.
            f.tbMJString.Text = ""
            Assert.Empty(Answer(Sub() f.btMJNumberUCSConvert.PerformClick()))
            Assert.Equal(Char.ConvertFromUtf32(&H1B002), f.tbMJString.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("X028901", "", "MJ文字図形名 変換")>
    <InlineData("", "4E00", "UCS 変換")>
    Public Sub MJNumberUCSConvert_WithoutItsPrefix_SaysSoAndConvertsNothing(mjNumber As String, ucs As String, caption As String)
        Using f = Shown()
            f.tbMJNumber.Text = mjNumber
            f.tbUCS.Text = ucs
            Assert.Equal({caption}, Answer(Sub() f.btMJNumberUCSConvert.PerformClick()))
            Assert.Equal("", f.tbMJString.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClearButtons_EmptyTheirBoxes_AndTheConvertButtonsFollow()
        Using f = Shown()
            f.tbMJString.Text = "高"
            f.tbMJNumber.Text = "MJ028901"
            f.tbUCS.Text = "U+9AD8"
            f.btMJStringClear.PerformClick()
            Assert.False(f.btMJStringConvert.Enabled)
            f.btMJNumberClear.PerformClick()
            ' This button stays enabled while the UCS box still holds text, and turns off once
            ' that box is emptied too.
            Assert.True(f.btMJNumberUCSConvert.Enabled)
            f.btUnicodeClear.PerformClick()
            Assert.False(f.btMJNumberUCSConvert.Enabled)
            Assert.Equal("", f.tbMJString.Text & f.tbMJNumber.Text & f.tbUCS.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FormSizeCheckBox_SwitchesTheWindowSize()
        Using f = Shown()
            f.cbFormSize.Checked = False
            Assert.Equal(New Size(700, 150), f.Size)
            f.cbFormSize.Checked = True
            Assert.Equal(New Size(700, 400), f.Size)
        End Using
    End Sub

    <Fact>
    Public Sub VersionLink_OpensFrmVersion_AndItsCloseButtonClosesIt()
        Using f = Shown()
            ' LinkLabel has no PerformClick, so the protected OnLinkClicked is called through
            ' reflection with the label's first link.
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(f.llbVersion, {New LinkLabelLinkClickedEventArgs(f.llbVersion.Links(0))})
            Dim version As frmVersion = Application.OpenForms.OfType(Of frmVersion).Single()
            Assert.True(version.Visible)
            version.btClose.PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of frmVersion))
        End Using
    End Sub

    <Fact>
    Public Sub ExitButton_EndsTheProgram()
        ' 終了 is clicked inside the program's own message loop, which the exit ends; were it not to
        ' end, the form is closed so that the loop returns.
        Dim f As New Form1(), ended As Boolean
        AddHandler f.Shown,
            Sub()
                f.btAppExit.PerformClick()
                ended = f.IsDisposed
                If Not ended Then f.Close()
            End Sub
        ' Answer's timer keeps ticking inside Application.Run's loop, so a box the exit opens gets
        ' the default OK.
        Answer(Sub() Application.Run(f))
        Assert.True(ended)
    End Sub
End Class
