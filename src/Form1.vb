' Lets the user pick an edit file, decrypts it through a native library into a ".bak" copy beside
' it, and shows the 16-bit value at byte offset 788 of the decrypted data. The user picks one of
' two values in the combo box. Saving writes that value into the ".bak" copy, re-encrypts the copy
' and overwrites the original file. Save needs a prior Open, because it builds the ".bak" path
' from the path text box, and the form enables Save only after a successful open.
Imports System.Runtime.InteropServices
Imports System.IO
Public Class Form1

    Public Sub New()
        InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    'Load Decrypt Funktion
    <DllImport("decrypt.dll", EntryPoint:="_encrypt", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Sub _encrypt(ByVal buf() As Byte, ByVal length As Integer)
    End Sub

    <DllImport("decrypt.dll", EntryPoint:="_decrypt", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Sub _decrypt(ByVal buf() As Byte, ByVal length As Integer)
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        ' Close
        Application.Exit()
    End Sub

    Private Sub ButtonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpen.Click
        ' Start Dialog to open EDIT.bin in PES2012 Pfad
        Dim openFileDialog As New OpenFileDialog
        openFileDialog.Filter = "EDIT.bin|EDIT.bin"
        openFileDialog.FileName = "EDIT.bin"
        openFileDialog.Title = "Datei Öffnen"
        If openFileDialog.ShowDialog = DialogResult.OK Then
            textBoxPfadOF.Text = openFileDialog.FileName

            'Decrypt File
            Dim buf() As Byte = File.ReadAllBytes(openFileDialog.FileName)
            ' The decrypted array is what goes into the .bak copy; the original file is not
            ' written during opening.
            Call _decrypt(buf, buf.Length)

            'write *.bak File
            File.WriteAllBytes(textBoxPfadOF.Text & ".bak", buf)

            'Lese OF Version aus der *.bak
            Dim reader As New BinaryReader(File.Open(textBoxPfadOF.Text & ".bak", FileMode.Open))
            ' ReadInt16 reads two bytes little-endian at offset 788, so a decrypted file shorter
            ' than 790 bytes makes it throw.
            reader.BaseStream.Position = 788
            TextBoxOFVersion.Text = CStr(reader.ReadInt16())
            reader.Close()

            ' Disabling Open keeps the path fixed between opening and saving.
            ButtonOpen.Enabled = False
            ButtonSave.Enabled = True
            GroupBox1.Enabled = True
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Deactivate Buttons
        ButtonSave.Enabled = False
        GroupBox1.Enabled = False
    End Sub

    ''' <summary>
    ''' Only "100" and "200" update the label; any other text leaves it unchanged.
    ''' </summary>
    Private Sub TextBoxOFVersion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxOFVersion.TextChanged
        'Output of the OF Version to the Label3
        If TextBoxOFVersion.Text = "100" Then
            Label3.Text = "Datapacket: 1.0.0"
        End If

        If TextBoxOFVersion.Text = "200" Then
            Label3.Text = "Datapacket: 2.0.0"
        End If
    End Sub

    ''' <summary>
    ''' Setting the text box fires its TextChanged handler, which in turn updates Label3.
    ''' </summary>
    Private Sub ComboBoxVersion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxVersion.SelectedIndexChanged

        If ComboBoxVersion.SelectedIndex = 0 Then
            TextBoxOFVersion.Text = "100"
        End If

        If ComboBoxVersion.SelectedIndex = 1 Then
            TextBoxOFVersion.Text = "200"
        End If
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click


        'Write Change in Bak
        Dim bw As New BinaryWriter(File.Open(textBoxPfadOF.Text & ".bak", FileMode.Open))
        bw.BaseStream.Position = 788
        ' CShort parses the text, e.g. "200" becomes bytes C8 00 at offset 788; non-numeric or
        ' out-of-range text throws before anything is encrypted.
        bw.Write(CShort(TextBoxOFVersion.Text))
        bw.Close()


        'Encrypt File
        Dim buf() As Byte = File.ReadAllBytes(textBoxPfadOF.Text & ".bak")
        ' The encrypted result overwrites the original path, while the .bak copy stays decrypted.
        Call _encrypt(buf, buf.Length)
        File.WriteAllBytes(textBoxPfadOF.Text, buf)

        MessageBox.Show("OF Version changed ...", "Done...", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' The combo box text mirrors the label, whether the label was changed by opening a file or by
    ''' a combo box choice.
    ''' </summary>
    Private Sub Label3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.TextChanged
        'Change Version in CombonBox
        ComboBoxVersion.Text = Label3.Text
    End Sub
End Class
