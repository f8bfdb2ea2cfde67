Namespace My
    Partial Friend Class MyApplication
        '
        ' このクラスでは以下のイベントを処理できます:
        '
        ' Startup: アプリケーションの起動時に発生します。シングル インスタンスの
        '          動作で起動されたときのコマンド ライン引数は、
        '          CommandLineArgs プロパティから確認できます。最初のインスタンスによっていない
        '          すべてのインスタンスが解放されるまで、このイベントは発生しません。
        '          このイベントはメイン フォームが作成される前に発生します。
        '
        ' StartupNextInstance: シングル インスタンスの動作でアプリケーションが起動され、
        '          かつ、既にアプリケーションが開始されているときに発生します。
        '          このイベントは他のインスタンスの起動と同時に発生します。
        '
        ' NetworkAvailabilityChanged: ネットワーク接続が作成されたか、不通になったときに
        '          発生します。

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            ' 二番目以降に起動したインスタンスの場合、そのファイルのパスを取得する

            ' 二番目に起動以降をしようとしているインスタンスのコマンドライン引数を
            ' 取得するには、次のように記述します。

            ' 取得するコマンドライン引数にファイルパスが指定されている場合、
            ' そのファイルをmdiMain.OpenOneTDLFile()で読み込む

            Dim Result As Boolean

            For Each foundFile As String In e.CommandLine
                ' UCase makes the match case-insensitive, so "x.tdl" counts as a data file;
                ' arguments with other or no extension are ignored.
                Select Case UCase(System.IO.Path.GetExtension(foundFile))
                    Case ".TDL"
                        'データファイルの場合
                        Result = My.Forms.mdiMain.OpenOneTDLFile(foundFile)
                        ' The first file that fails to load ends the loop, so any later files are
                        ' not opened.
                        If Result = False Then Return
                End Select

            Next

            ' The running window is brought to the front to show the files it opened.
            e.BringToForeground = True

        End Sub
    End Class
End Namespace
