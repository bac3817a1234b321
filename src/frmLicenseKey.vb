''' <summary>
''' Validates a license key against a machine code made of the system drive's volume label and its
''' total size in hexadecimal, using root '/' when Environment.SystemDirectory is empty. The code is
''' shown on load. A key is valid when frmMain.Decrypt returns exactly that code, and a result of
''' "0" counts as failure. A valid key is saved to My.Settings with the code and today's date, then
''' the form closes and frmMain.InitializeSequence runs.
''' </summary>
Public Class frmLicenseKey

    Private Sub frmLicenseKey_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCode.Text = GetHddLabel()
    End Sub

    ''' <summary>
    ''' ライセンスキー入力 OK
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If KeyCheck(txtKey.Text) Then
            'キーを保存して接続を開始
            My.Settings.LicenseKey = txtKey.Text
            My.Settings.Label = GetHddLabel()
            My.Settings.Build = DateTime.Today.ToString("yyyy/MM/dd")
            My.Settings.Save()
            Me.Close()
            frmMain.InitializeSequence()
        Else
            MessageBox.Show("ライセンスキーが正しくありません。", Me.GetType().Assembly.GetName().Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' キーを復号した結果がこのPCのマシンコードと一致すれば有効（復号失敗の"0"は無効）
    ''' </summary>
    Public Function KeyCheck(ByVal key As String) As Boolean
        Dim strCode As String = frmMain.Decrypt(key)
        If strCode = "0" Then Return False
        Return strCode = GetHddLabel()
    End Function

    ''' <summary>
    ''' マシンコード：システムドライブのボリュームラベルと容量(16進)（Monoではシステムディレクトリが空のため"/"）
    ''' </summary>
    Public Function GetHddLabel() As String
        Dim strRoot As String = "/"
        If Environment.SystemDirectory <> "" Then strRoot = IO.Path.GetPathRoot(Environment.SystemDirectory)
        Dim diDrive As New IO.DriveInfo(strRoot)
        Return diDrive.VolumeLabel & diDrive.TotalSize.ToString("X")
    End Function
End Class
