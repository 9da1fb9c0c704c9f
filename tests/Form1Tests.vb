Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own empty folder under the temp path, because xUnit builds a new instance
    ''' of the class for every test, so the EDIT.bin and .bak files of one test never meet those of
    ''' another.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The forms are copied to a list first, because disposing a form removes it from OpenForms
        ' while the loop would still be walking that collection.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        ' The delete is recursive, so it also removes the EDIT.bin and EDIT.bin.bak files that the
        ' tests leave behind.
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' Writes an EDIT.bin encrypted by decrypt.dll whose plain bytes hold version at byte 788.
    ''' </summary>
    Private Function MakeEditBin(ByVal version As Short, ByRef plain As Byte()) As String
        ' The numbers run 0 to 250 and then start again, so a byte that decrypting moves or
        ' changes makes the later comparisons with plain fail.
        plain = Enumerable.Range(0, 1024).Select(Function(i) CByte(i Mod 251)).ToArray()
        BitConverter.GetBytes(version).CopyTo(plain, 788)
        ' The copy is taken so that encrypting buf leaves plain unencrypted, because the tests
        ' compare it with the .bak file.
        Dim buf As Byte() = CType(plain.Clone(), Byte())
        Form1._encrypt(buf, buf.Length)
        Dim editBin As String = Path.Combine(Folder, "EDIT.bin")
        File.WriteAllBytes(editBin, buf)
        Return editBin
    End Function

    <Fact>
    Public Sub StartOpensForm1CentredWithSaveAndVersionGroupDisabled()
        Dim app As New Global.OFChanger.My.MyApplication()
        ' OnCreateMainForm and MainForm are not public, so reflection runs the startup step that
        ' builds the main form, just as starting the program would.
        GetType(Global.OFChanger.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim form As Form1 = DirectCast(GetType(WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app), Form1)
        form.Show()
        Dim screen As Rectangle = Windows.Forms.Screen.PrimaryScreen.WorkingArea
        ' The tolerance of one allows for integer halving: a width of 301 gives 150, and the two
        ' centres can then differ by a pixel.
        Assert.InRange(form.Left + form.Width \ 2 - (screen.Left + screen.Width \ 2), -1, 1)
        Assert.InRange(form.Top + form.Height \ 2 - (screen.Top + screen.Height \ 2), -1, 1)
        Assert.Equal({"open ...", "save ...", "close ..."}, {form.ButtonOpen.Text, form.ButtonSave.Text, form.ButtonClose.Text})
        Assert.Equal(16, form.Icon.Width)
        Assert.Equal({True, False, False}, {form.ButtonOpen.Enabled, form.ButtonSave.Enabled, form.GroupBox1.Enabled})
    End Sub

    <Fact>
    Public Sub OpenDecryptsIntoBakAndShowsVersion()
        Dim plain As Byte() = Nothing
        Dim editBin As String = MakeEditBin(200, plain)
        Dim form As New Form1()
        form.Show()
        ' The click shows a modal dialog and blocks the test until that dialog closes. Answer is
        ' therefore set up first, and it closes the dialog from inside its loop, which amounts to
        ' cancelling it.
        Answer(Sub(dialog) dialog.Close())
        Raise(form.ButtonOpen, "OnClick", EventArgs.Empty)
        ' After the dialog is cancelled, the form keeps its starting state.
        Assert.Equal({True, False, False}, {form.ButtonOpen.Enabled, form.ButtonSave.Enabled, form.GroupBox1.Enabled})
        OpenThroughDialog(form, editBin)
        ' The .bak file holds the decrypted bytes, and version 200 is shown as index 1 and
        ' "Datapacket: 2.0.0".
        Assert.Equal(plain, File.ReadAllBytes(editBin & ".bak"))
        Assert.Equal("Datapacket: 2.0.0", form.Label3.Text)
        Assert.Equal(1, form.ComboBoxVersion.SelectedIndex)
        Assert.Equal({False, True, True}, {form.ButtonOpen.Enabled, form.ButtonSave.Enabled, form.GroupBox1.Enabled})
    End Sub

    <Fact>
    Public Sub OpenOfAnotherVersionLeavesTheLabel()
        Dim plain As Byte() = Nothing
        Dim form As New Form1()
        form.Show()
        OpenThroughDialog(form, MakeEditBin(300, plain))
        Assert.Equal("300", form.TextBoxOFVersion.Text)
        Assert.Equal("...", form.Label3.Text)
        Assert.Equal(-1, form.ComboBoxVersion.SelectedIndex)
    End Sub

    <Fact>
    Public Sub ChoosingAVersionSetsItAndTheLabel()
        Dim form As New Form1()
        form.ComboBoxVersion.SelectedIndex = 0
        Assert.Equal("100", form.TextBoxOFVersion.Text)
        Assert.Equal("Datapacket: 1.0.0", form.Label3.Text)
        form.ComboBoxVersion.SelectedIndex = 1
        Assert.Equal("200", form.TextBoxOFVersion.Text)
        Assert.Equal("Datapacket: 2.0.0", form.Label3.Text)
    End Sub

    <Fact>
    Public Sub SaveWritesTheChosenVersionEncryptedAndOpensAgain()
        Dim plain As Byte() = Nothing
        Dim editBin As String = MakeEditBin(200, plain)
        Dim form As New Form1()
        form.Show()
        OpenThroughDialog(form, editBin)
        ' Index 0 gives version 100, which is the value the save should write.
        form.ComboBoxVersion.SelectedIndex = 0
        Dim caption As String = Nothing
        Answer(Sub(box)
                   caption = box.Text
                   box.Close()
               End Sub)
        Raise(form.ButtonSave, "OnClick", EventArgs.Empty)
        Assert.Equal("Done...", caption)
        ' The expected .bak is the original plain data with 100 at byte 788.
        BitConverter.GetBytes(100S).CopyTo(plain, 788)
        Assert.Equal(plain, File.ReadAllBytes(editBin & ".bak"))
        ' A fresh form reopens the saved EDIT.bin, which shows that the file was written encrypted
        ' so that it decrypts again to version 100.
        Dim again As New Form1()
        again.Show()
        OpenThroughDialog(again, editBin)
        Assert.Equal("Datapacket: 1.0.0", again.Label3.Text)
    End Sub

    <Fact>
    Public Sub CloseEndsTheProgram()
        Dim form As New Form1()
        form.Show()
        Raise(form.ButtonClose, "OnClick", EventArgs.Empty)
        Assert.Empty(Application.OpenForms)
        ' Takes the quit message that Application.Exit left, which would end the next test's dialogs.
        Application.DoEvents()
    End Sub
End Class
