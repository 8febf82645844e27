''' <summary>
''' Turns a long Windows path into its short form through the ANSI GetShortPathNameA call. The user
''' types a path or picks a folder with bDir, which fills tWinPath. bConvert then writes the short
''' form to tDosPath and copies it to the clipboard.
''' </summary>
Public Class DP

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()

    End Sub

    <STAThread()> Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New DP)
    End Sub

    Private Declare Function GetShortPathName Lib "kernel32" Alias "GetShortPathNameA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer

    Private Function GetDosPath(ByVal LongPath As String) As String
        Dim lenLongPath As Integer
        Dim ShortPath As String
        Dim RetVal As Integer

        ' One extra slot for the terminating null.
        lenLongPath = LongPath.Length + 1

        ShortPath = New String(Chr(0), lenLongPath)

        ' RetVal is the count of characters written, or the buffer size needed if it is too small,
        ' or 0 on failure.
        RetVal = GetShortPathName(LongPath, ShortPath, lenLongPath)

        ' A short form longer than the buffer is not written; RetVal is then the size it needs.
        If RetVal > lenLongPath Then
            ShortPath = New String(Chr(0), RetVal)
            GetShortPathName(LongPath, ShortPath, RetVal)
        End If

        ' On failure the buffer stays all nulls, so StripPath gives an empty string.
        GetDosPath = StripPath(ShortPath)
    End Function
    Private Function StripPath(ByVal mString As String) As String
        Dim zeroPos As Integer

        zeroPos = mString.IndexOf(Chr(0))

        ' Cuts at the first null, so a buffer holding C:\PROGRA~1 followed by nulls becomes
        ' C:\PROGRA~1.
        StripPath = mString.Remove(zeroPos, mString.Length - zeroPos)

    End Function
    Private Sub bConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bConvert.Click
        Me.tDosPath.Text = GetDosPath(Me.tWinPath.Text)
        ' Converts the already short text again, and True keeps it on the clipboard after the
        ' program exits.
        Clipboard.SetDataObject(GetDosPath(tDosPath.Text), True)
    End Sub

    Private Sub bDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDir.Click
        With fbDir
            .ShowNewFolderButton = False
            .RootFolder = Environment.SpecialFolder.Desktop
            If .ShowDialog() = DialogResult.OK Then Me.tWinPath.Text = .SelectedPath
        End With
    End Sub

    Private Sub bAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAbout.Click
        MsgBox("DOS Path v" & Application.ProductVersion & vbCrLf & _
                "程序编写：Sample Author" & vbCrLf & _
                "简中汉化：Sample Translator  " & vbCrLf & _
                "Email: author@mail.example", MsgBoxStyle.Information, "DOS Path")
    End Sub
End Class
