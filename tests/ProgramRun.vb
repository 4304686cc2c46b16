Imports System.Reflection
Imports Mono.Data.Sqlite
Imports PelveRia

''' <summary>
''' Runs the program (basMente.Main) as a user would: a WinForms timer does each step once it can,
''' answers every message box with OK and keeps its text. Each test gets its own folder beside the
''' exe, named in Doryo.ini, with a system database made from Doryo.sql.
''' </summary>
Friend Module ProgramRun
    Public ReadOnly ExeDir As String = PelveRia.My.MyProject.Application.Info.DirectoryPath

    ''' <summary>A step that waits for a visible form of type T and then does act on it.</summary>
    Public Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As Func(Of Boolean)
        Return Function()
                   Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                   If f Is Nothing Then Return False
                   act(f)
                   Return True
               End Function
    End Function

    ''' <summary>Runs Main through the steps; returns the texts of the message boxes shown.</summary>
    Public Function RunMain(ByVal ParamArray steps() As Func(Of Boolean)) As List(Of String)
        Dim messages As New List(Of String)
        Dim todo As New Queue(Of Func(Of Boolean))(steps)
        Dim fault As Exception = Nothing
        Dim watch As Stopwatch = Stopwatch.StartNew()
        ' Mono does not tick a timer again while its Tick runs, and a step's click may show a
        ' message box, so the boxes are answered by a timer of their own.
        Using boxes As New Timer With {.Interval = 20}, stepper As New Timer With {.Interval = 20}
            AddHandler boxes.Tick,
                Sub()
                    Dim box As Form = Application.OpenForms.OfType(Of Form)().FirstOrDefault(
                        Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.DialogResult = DialogResult.None)
                    If Not box Is Nothing Then
                        messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.DialogResult = DialogResult.OK
                    ElseIf watch.Elapsed.TotalSeconds > 60 AndAlso fault Is Nothing Then
                        fault = New TimeoutException("steps left: " & todo.Count)
                        Application.Exit()
                    End If
                End Sub
            AddHandler stepper.Tick,
                Sub()
                    If todo.Count = 0 Then Return
                    Try
                        If todo.Peek()() Then todo.Dequeue()
                    Catch ex As Exception
                        fault = ex
                        todo.Clear()
                        Application.Exit()
                    End Try
                End Sub
            boxes.Start()
            stepper.Start()
            basMente.Main()
        End Using
        If Not fault Is Nothing Then Throw New Exception("A step failed: " & fault.Message, fault)
        Assert.Empty(todo)
        Return messages
    End Function

    ''' <summary>Makes the test's folder, its Doryo.ini (or the one given) and its system database.</summary>
    Public Function NewSystem(ByVal name As String, Optional ByVal ini As String = Nothing) As String
        Dim folder As String = Path.Combine(ExeDir, name)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        If ini Is Nothing Then ini = "[PATH]" & vbLf & "MDB=" & name & "\Doryo.mdb" & vbLf & "MENTE_LOG=" & name & "\Mente.log" & vbLf
        File.WriteAllText(Path.Combine(ExeDir, "Doryo.ini"), ini)
        Exec(Path.Combine(folder, "Doryo.mdb"), File.ReadAllText(Path.Combine(ExeDir, "Doryo.sql")))
        Return folder
    End Function

    ''' <summary>A distributed code file: VERSION with one row, then the statements given.</summary>
    Public Function CodeFile(ByVal folder As String, ByVal name As String, ByVal version As Integer, ByVal tables As String) As String
        Dim file As String = Path.Combine(folder, name)
        Exec(file, "CREATE TABLE VERSION (VERSION INTEGER, PUBLIC_DATE TEXT(10));" &
                   "INSERT INTO VERSION VALUES (" & version & ", '2026/0" & version & "/01');" & tables)
        Return file
    End Function

    ''' <summary>The path as a user types it on Windows, with "\" separators.</summary>
    Public Function Typed(ByVal file As String) As String
        Return file.Replace("/", "\")
    End Function

    Public Sub Exec(ByVal db As String, ByVal sql As String)
        Using cn As New SqliteConnection("Data Source=" & db)
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Each row of the query, its values joined with "|".</summary>
    Public Function Rows(ByVal db As String, ByVal sql As String) As List(Of String)
        Dim result As New List(Of String)
        Using cn As New SqliteConnection("Data Source=" & db)
            cn.Open()
            Using rd As SqliteDataReader = New SqliteCommand(sql, cn).ExecuteReader()
                Do While rd.Read()
                    result.Add(String.Join("|", Enumerable.Range(0, rd.FieldCount).Select(Function(i) Convert.ToString(rd(i)))))
                Loop
            End Using
        End Using
        Return result
    End Function

    ''' <summary>Imports the file through the import screen, from the menu back to the menu.</summary>
    Public Function ImportSteps(ByVal file As String) As Func(Of Boolean)()
        Return {OnForm(Of frmMain)(Sub(f) f.cmdImpMaster.PerformClick()),
                OnForm(Of frmImpMaster)(Sub(f)
                                            f.txtFName.Text = Typed(file)
                                            f.cmdKakutei.PerformClick()
                                        End Sub)}
    End Function

    Public ReadOnly ExitStep As Func(Of Boolean) = OnForm(Of frmMain)(Sub(f) f.cmdExit.PerformClick())
End Module
