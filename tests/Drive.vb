Imports System.Reflection
Imports System.Runtime.InteropServices

' Runs the program as Sub Main starts it and drives it from inside its message loop: each step waits
' until its condition holds, then acts. A step's successor is started before the step acts, so that
' it can answer a modal window the step opens.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Drive
    Private ReadOnly mlstSteps As New List(Of Tuple(Of String, Func(Of Boolean), Action))
    Private mintNext As Integer
    Private mexError As Exception
    Private mtmrEnd As Timer
    ''' <summary>Texts of the message boxes answered, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    Public Shared ReadOnly Property Bin As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>The folder of this run's files, emptied when the tests start.</summary>
    Public Shared ReadOnly Property Temp As String = Path.Combine(Path.GetTempPath(), "h0492mh-tests")

    Shared Sub New()
        If Directory.Exists(Temp) Then Directory.Delete(Temp, True)
    End Sub

    Public Shared ReadOnly Property Main As CsvImportForm
        Get
            Return Application.OpenForms.OfType(Of CsvImportForm)().FirstOrDefault()
        End Get
    End Property

    Public Function Step_(ByVal strName As String, ByVal fncReady As Func(Of Boolean), ByVal subAct As Action) As Drive
        mlstSteps.Add(Tuple.Create(strName, fncReady, subAct))
        Return Me
    End Function

    ''' <summary>Acts on the main window once its start-up is done and no other window shows.</summary>
    Public Function OnMain(ByVal subAct As Action(Of CsvImportForm)) As Drive
        Return Step_("main window", Function() Main IsNot Nothing AndAlso gdtbSname IsNot Nothing AndAlso gdtbSname.Columns.Count > 0 AndAlso Top() Is Main,
                     Sub() subAct(Main))
    End Function

    ''' <summary>Acts on the topmost window of type T.</summary>
    Public Function OnForm(Of T As Form)(ByVal subAct As Action(Of T), Optional ByVal fncReady As Func(Of T, Boolean) = Nothing) As Drive
        Return Step_(GetType(T).Name, Function() TypeOf Top() Is T AndAlso (fncReady Is Nothing OrElse fncReady(CType(Top(), T))),
                     Sub() subAct(CType(Top(), T)))
    End Function

    ''' <summary>Records the text of the message box on top and answers it.</summary>
    Public Function Answer(Optional ByVal result As DialogResult = DialogResult.OK) As Drive
        Return Step_("message box", Function() Top() IsNot Nothing AndAlso Top().GetType().Name = "MessageBoxForm",
                     Sub()
                         Messages.Add(CStr(Field(Top(), "msgbox_text")))
                         Top().DialogResult = result
                     End Sub)
    End Function

    ''' <summary>Types a file name into the open or save dialog on top and accepts it; Nothing cancels.</summary>
    Public Function AnswerFile(ByVal strFile As String) As Drive
        Return Step_("file dialog", Function() Top() IsNot Nothing AndAlso Top().GetType().Name = "DialogForm",
                     Sub()
                         Dim objDialog As Object = Field(Top(), "owner")
                         If strFile Is Nothing Then
                             CType(Field(objDialog, "cancelButton"), Button).PerformClick()
                         Else
                             CType(Field(objDialog, "fileNameComboBox"), ComboBox).Text = strFile
                             CType(Field(objDialog, "openSaveButton"), Button).PerformClick()
                         End If
                     End Sub)
    End Function

    ''' <summary>Types the password into the password dialog and accepts it.</summary>
    Public Function AnswerPassword(ByVal strPassWord As String) As Drive
        Return OnForm(Of CommonLib.frmPassWord)(Sub(frm)
                                                    frm.Controls.OfType(Of TextBox)().First().Text = strPassWord
                                                    frm.Controls.OfType(Of Button)().First().PerformClick()
                                                End Sub)
    End Function

    ''' <summary>Raises the key events a user's keys give: Shift+F1 is {Keys.ShiftKey, Keys.F1 Or Keys.Shift}.</summary>
    Public Shared Sub Press(ByVal frm As Form, ByVal ParamArray keyData() As Keys)
        For Each k As Keys In keyData
            Invoke(frm, "OnKeyDown", New KeyEventArgs(k))
        Next
        For Each k As Keys In keyData.Reverse()
            Invoke(frm, "OnKeyUp", New KeyEventArgs(k))
        Next
    End Sub

    Public Shared Function Field(ByVal obj As Object, ByVal strName As String) As Object
        Dim typ As Type = obj.GetType()
        Do Until typ.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance) IsNot Nothing
            typ = typ.BaseType
        Loop
        Return typ.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(obj)
    End Function

    Public Shared Function Invoke(ByVal obj As Object, ByVal strName As String, ByVal ParamArray objArgs() As Object) As Object
        Dim typ As Type = obj.GetType()
        Do Until typ.GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance) IsNot Nothing
            typ = typ.BaseType
        Loop
        Return typ.GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(obj, objArgs)
    End Function

    ''' <summary>The window a user would act on: the last visible one opened.</summary>
    Public Shared Function Top() As Form
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(frm) frm.Visible)
    End Function

    ''' <summary>The heading line of a CSV file for the default definition.</summary>
    Public Const Head As String = "処理日付,店舗,先店舗,区分,伝票日付,伝票番号,商品,数量,原価,売価,振替種別"

    Public Shared ReadOnly Property Definition As String = Path.Combine(Bin, "INI", "H0492MT_振替CSV取込.xml")

    ''' <summary>The shipped settings, a new database (with the statements run on its sample data),
    ''' and the program's default definition with its read, OK and NG folders in a new temp folder,
    ''' whose path it returns.</summary>
    Public Shared Function Prepare(ByVal ParamArray strSQL() As String) As String
        Dim strDir As String = Path.Combine(Temp, Guid.NewGuid().ToString("N"))
        File.Copy(Path.Combine(Bin, "Settings.xml"), Path.Combine(Bin, "INI", "Settings.xml"), True)
        File.Delete(Path.Combine(Bin, "Mate.db"))
        If strSQL.Length > 0 Then
            Query(File.ReadAllText(Path.Combine(Bin, "Schema.sql")) & String.Join(";", strSQL))
        End If
        For Each strSub As String In {"READ", "OK", "NG"}
            Directory.CreateDirectory(Path.Combine(strDir, strSub))
        Next
        Using frm As New CsvImportForm
            frm.mstrXml画面定義_File = Definition
            Invoke(frm, "subXML_NoFile")
        End Using
        EditDefinition("c:\Mate\READ_FILE", strDir & "/READ")
        EditDefinition("c:\Mate\READ_OK_FILE", strDir & "/OK")
        EditDefinition("c:\Mate\READ_NG_FILE", strDir & "/NG")
        Return strDir
    End Function

    ''' <summary>Replaces text in the definition file (Shift_JIS).</summary>
    Public Shared Sub EditDefinition(ByVal strOld As String, ByVal strNew As String)
        Dim enc As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        File.WriteAllText(Definition, File.ReadAllText(Definition, enc).Replace(strOld, strNew), enc)
    End Sub

    ''' <summary>Runs SQL on the program's database and gives the rows, fields joined by commas.</summary>
    Public Shared Function Query(ByVal strSQL As String) As List(Of String)
        Dim lst As New List(Of String)
        Using cnn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Bin, "Mate.db"))
            cnn.Open()
            Using rdr = New Mono.Data.Sqlite.SqliteCommand(strSQL, cnn).ExecuteReader()
                Do
                    While rdr.Read()
                        lst.Add(String.Join(",", Enumerable.Range(0, rdr.FieldCount).Select(Function(i) rdr(i).ToString())))
                    End While
                Loop While rdr.NextResult()
            End Using
        End Using
        Return lst
    End Function

    ''' <summary>Sets the process's command line as Mono keeps it. The test host runs from the SDK's
    ''' folder, and the program takes its folder (Application.StartupPath) and its argument (Command)
    ''' from that line.</summary>
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv() As String) As Integer
    End Function

    ''' <summary>Starts the program with Sub Main, as App.exe beside the tests started with the
    ''' arguments, and runs the steps; fails on an error or on a step not reached within 20 seconds.</summary>
    Public Sub Run(ByVal ParamArray strArgs() As String)
        Dim handler As Threading.ThreadExceptionEventHandler = Sub(s, e) Fail(e.Exception)
        Dim strLine() As String = {Path.Combine(Bin, "App.exe")}.Concat(strArgs).ToArray()
        mono_runtime_set_main_args(strLine.Length, strLine)
        ' A new process starts with it off; a start with the argument 1 only ever turns it on.
        gblnAutoRun = False
        AddHandler Application.ThreadException, handler
        Try
            Schedule()
            ModH0492MH_Main.Main()
        Finally
            RemoveHandler Application.ThreadException, handler
            If mtmrEnd IsNot Nothing Then mtmrEnd.Dispose()
        End Try
        If mexError IsNot Nothing Then Throw New Exception("the run failed: " & mexError.Message, mexError)
        Assert.True(mintNext = mlstSteps.Count, "steps left from " & mintNext)
    End Sub

    Private Sub Fail(ByVal ex As Exception)
        If mexError Is Nothing Then mexError = ex
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            frm.Close()
        Next
        EndWhenClosed()
    End Sub

    ''' <summary>Ends the message loops once no window shows: the main window closed inside a modal
    ''' loop leaves its own loop running.</summary>
    Private Sub EndWhenClosed()
        If mtmrEnd IsNot Nothing Then Exit Sub
        mtmrEnd = New Timer With {.Interval = 50}
        AddHandler mtmrEnd.Tick, Sub()
                                     If Top() IsNot Nothing Then Exit Sub
                                     ' Mono posts the loop's end to its main window, gone by now.
                                     Dim typ As Type = GetType(Application).GetNestedType("MWFThread", BindingFlags.NonPublic)
                                     Dim objThread As Object = typ.GetProperty("Current").GetValue(Nothing)
                                     CType(typ.GetProperty("Context").GetValue(objThread), ApplicationContext).MainForm = Nothing
                                     Application.ExitThread()
                                 End Sub
        mtmrEnd.Start()
    End Sub

    Private Sub Schedule()
        If mintNext >= mlstSteps.Count Then
            If mintNext > 0 Then EndWhenClosed()
            Exit Sub
        End If
        Dim objStep = mlstSteps(mintNext)
        Dim dtmLimit As Date = Now.AddSeconds(20)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 If mexError IsNot Nothing Then tmr.Stop() : Exit Sub
                                 If Not objStep.Item2.Invoke() Then
                                     If Now > dtmLimit Then tmr.Stop() : Fail(New TimeoutException("step not reached: " & objStep.Item1))
                                     Exit Sub
                                 End If
                                 tmr.Stop()
                                 mintNext += 1
                                 Schedule()
                                 Try
                                     objStep.Item3.Invoke()
                                 Catch ex As Exception
                                     Fail(ex)
                                 End Try
                             End Sub
        tmr.Start()
    End Sub
End Class
