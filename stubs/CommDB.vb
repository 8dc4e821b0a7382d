' Stand-in for the company's common library (settings, database connection, messages, logs and the
' CSV file dialogs). The company database server is replaced by an SQLite file through
' Mono.Data.Sqlite; Schema.sql beside the program creates its tables on first open.
Imports System.Xml.Serialization

Namespace CommonLib

    ''' <summary>The settings file INI\Settings.xml beside the program; every field is text.</summary>
    Public Structure udtXml初期設定
        Dim Xml会社 As String
        Dim Xml店舗 As String
        Dim Xml名称 As String
        Dim Xml端末 As String
        Dim Xml端末名称 As String
        Dim Xml担当者 As String
        Dim Xml複数起動 As String
        Dim Xmlオラクル As String
        Dim XmlCSV_READ_PATH As String
        Dim XmlCSV_READ_PATHLast As String
        Dim XmlCSV_READ_Last As String
        Dim XmlCSV_WRITE_PATH As String
        Dim XmlCSV_WRITE_PATHLast As String
        Dim XmlCSV_WRITE_Last As String
        Dim XmlEXCEL_PATH As String
        Dim XmlPDF_PATH As String
        Dim XmlLOG_PATH As String
        Dim XmlLOG As String
        Dim Xml端末Level As String
        Dim Xml担当Level As String
        Dim XmlメンテMode As String
        Dim Xml実行チェック As String
        Dim XmlSuperPassWord As String
        Dim XmlPrintNo As String
        Dim Xml検索 As String
        Dim Xml処理店舗 As String
        Dim Xmlプリンター As String
        Dim Xml週開始曜日 As String
        Dim Xml下代表示 As String
        Dim XmlTotalPage As String
    End Structure

    Public Class clsCommDB
        Public mstrPATH As String
        Public Xml初期設定 As udtXml初期設定
        Public mcnnMate As SqliteConnection
        Public gintSYS_TYPE As Integer
        Public mstrSYSTEM_DIR As String = ""
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String

        Public mstrCSV_Read_Title As String
        Public mstrCSV_Read_Path As String
        Public mstrCSV_Read_File_Name As String
        Public mstrCSV_Raed_Name As String
        Public mstrCSV_Raed_File_DateTime As Date
        Public mintCSV_Read_Status As Integer

        Public mstrCSV_Write_Title As String
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        Public mstrCSV_Write_Filter_Chk As String
        Public mstrCSV_Write_File_Name As String
        Public mintCSV_Write_Status As Integer

        Private ReadOnly mobjSerializer As New XmlSerializer(GetType(udtXml初期設定))

        Private ReadOnly Property mstrSetting_File As String
            Get
                Return Path.Combine(mstrPATH, "INI", "Settings.xml")
            End Get
        End Property

        ''' <summary>A relative path is taken from the program folder.</summary>
        Private Function fncFull_Path(ByVal strPath As String) As String
            Return Path.Combine(mstrPATH, If(strPath, ""))
        End Function

        ''' <summary>Reads the settings file; False when it is missing or unreadable.</summary>
        Public Function pfc共通開始(ByVal objForm As Object) As Boolean
            Try
                Using objReader As New StreamReader(mstrSetting_File)
                    Xml初期設定 = CType(mobjSerializer.Deserialize(objReader), udtXml初期設定)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Writes the settings back.</summary>
        Public Sub psb共通終了()
            Using objWriter As New StreamWriter(mstrSetting_File, False)
                mobjSerializer.Serialize(objWriter, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Opens the database named by the connection string of the settings, creating its
        ''' tables from Schema.sql when they are missing.</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                Dim objBuilder As New SqliteConnectionStringBuilder(Xml初期設定.Xmlオラクル)
                objBuilder.DataSource = fncFull_Path(objBuilder.DataSource)
                mcnnMate = New SqliteConnection(objBuilder.ConnectionString)
                mcnnMate.Open()
                Using cmd As SqliteCommand = fncCommand(mcnnMate, "SELECT COUNT(*) FROM sqlite_master WHERE name = 'MSG'")
                    If CInt(cmd.ExecuteScalar()) = 0 Then
                        cmd.CommandText = File.ReadAllText(fncFull_Path("Schema.sql"))
                        cmd.ExecuteNonQuery()
                    End If
                End Using
                Return True
            Catch ex As Exception
                psbログ出力ERR_LOG("pfcDBOpen", ex.Message, ex)
                Return False
            End Try
        End Function

        ''' <summary>Date (yyyyMMdd) and time (HHmmss) from the database clock.</summary>
        Public Sub pfcGetSysdate()
            Using cmd As SqliteCommand = fncCommand(mcnnMate, "SELECT strftime('%Y%m%d', 'now', 'localtime'), strftime('%H%M%S', 'now', 'localtime')")
                Using rdr As SqliteDataReader = cmd.ExecuteReader()
                    rdr.Read()
                    mintSYSDATE = CInt(rdr.GetString(0))
                    mintSYSDATE_Time = CInt(rdr.GetString(1))
                End Using
            End Using
        End Sub

        ''' <summary>Puts the first message numbered from..to into mstrMsg_1.</summary>
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Using cmd As SqliteCommand = fncCommand(mcnnMate, "SELECT MSG FROM MSG WHERE NO BETWEEN @p0 AND @p1 ORDER BY NO", intFrom, intTo)
                Dim objMsg As Object = cmd.ExecuteScalar()
                If objMsg Is Nothing Then Return False
                mstrMsg_1 = objMsg.ToString()
                Return True
            End Using
        End Function

        Public Sub psbログ出力(ByVal strMsg As String)
            subLog_Write("LOG", strMsg)
        End Sub

        Public Sub psbログ出力ERR_LOG(ByVal strPGMID As String, ByVal strMsg As String, ByVal ex As Exception)
            subLog_Write("ERR_LOG", strPGMID & "," & strMsg & If(ex Is Nothing, "", "," & ex.Message))
        End Sub

        ''' <summary>Appends a time-stamped line to the day's file of that kind in the LOG path.</summary>
        Private Sub subLog_Write(ByVal strKind As String, ByVal strLine As String)
            Dim strDir As String = fncFull_Path(Xml初期設定.XmlLOG_PATH)
            Directory.CreateDirectory(strDir)
            File.AppendAllText(Path.Combine(strDir, strKind & "_" & Format(Now, "yyyyMMdd") & ".txt"),
                               Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strLine & vbCrLf)
        End Sub

        ''' <summary>The folder a dialog opens at: the given one, else the program folder (Mono's dialog
        ''' hangs on a remembered folder that no longer exists).</summary>
        Private Function fncDialog_Dir(ByVal strPath As String) As String
            Return If(Directory.Exists(If(strPath, "")), strPath, mstrPATH)
        End Function

        ''' <summary>Open dialog for a file named like mstrCSV_Raed_Name. Status 0 chosen, 1 cancelled,
        ''' 2 missing, 3 another name (told in a message).</summary>
        Public Sub pfcCSV_READ_Main()
            Using dlg As New OpenFileDialog
                dlg.Title = mstrCSV_Read_Title
                dlg.InitialDirectory = fncDialog_Dir(mstrCSV_Read_Path)
                dlg.Filter = "ファイル(" & mstrCSV_Raed_Name & ")|" & mstrCSV_Raed_Name
                dlg.CheckFileExists = False
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Read_Status = 1
                ElseIf Not (Path.GetFileName(dlg.FileName).ToUpper Like mstrCSV_Raed_Name.ToUpper) Then
                    MsgBox("対象外のファイル : " & Path.GetFileName(dlg.FileName) & " が選択されました。")
                    mintCSV_Read_Status = 3
                ElseIf Not File.Exists(dlg.FileName) Then
                    mintCSV_Read_Status = 2
                Else
                    mintCSV_Read_Status = 0
                    mstrCSV_Read_File_Name = dlg.FileName
                    mstrCSV_Read_Path = Path.GetDirectoryName(dlg.FileName)
                End If
            End Using
        End Sub

        ''' <summary>Save dialog. Status 0 chosen, 1 cancelled, 2 folder missing, 3 another
        ''' extension than mstrCSV_Write_Filter_Chk.</summary>
        Public Sub pfcCSV_Write_Main()
            Using dlg As New SaveFileDialog
                dlg.Title = mstrCSV_Write_Title
                dlg.InitialDirectory = fncDialog_Dir(mstrCSV_Write_Path)
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 1
                ElseIf Not Directory.Exists(Path.GetDirectoryName(dlg.FileName)) Then
                    mintCSV_Write_Status = 2
                ElseIf Path.GetExtension(dlg.FileName).ToUpper <> mstrCSV_Write_Filter_Chk.ToUpper Then
                    mintCSV_Write_Status = 3
                Else
                    mintCSV_Write_Status = 0
                    mstrCSV_Write_File_Name = dlg.FileName
                    mstrCSV_Write_Path = Path.GetDirectoryName(dlg.FileName)
                End If
            End Using
        End Sub

        ''' <summary>Writes one line to mstrCSV_Write_File_Name, appended or over the file.</summary>
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strData As String) As Boolean
            Try
                Using objWriter As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, Text.Encoding.Default)
                    objWriter.WriteLine(strData)
                End Using
                Return True
            Catch ex As Exception
                psbログ出力ERR_LOG(strPGMID, ex.Message, ex)
                Return False
            End Try
        End Function
    End Class

    Friend Module modSql
        ''' <summary>A command whose values are bound as the parameters @p0, @p1, ...</summary>
        Friend Function fncCommand(ByVal cnn As SqliteConnection, ByVal strSQL As String, ByVal ParamArray objValues() As Object) As SqliteCommand
            Dim cmd As New SqliteCommand(strSQL, cnn)
            For intI As Integer = 0 To objValues.Length - 1
                cmd.Parameters.AddWithValue("@p" & intI, objValues(intI))
            Next
            Return cmd
        End Function

        ''' <summary>The first row the query gives, or Nothing.</summary>
        Friend Function fncRow(ByVal cnn As SqliteConnection, ByVal strSQL As String, ByVal ParamArray objValues() As Object) As DataRow
            Dim dt As New DataTable
            Using cmd As SqliteCommand = fncCommand(cnn, strSQL, objValues)
                Using rdr As SqliteDataReader = cmd.ExecuteReader()
                    dt.Load(rdr)
                End Using
            End Using
            Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
        End Function
    End Module
End Namespace
