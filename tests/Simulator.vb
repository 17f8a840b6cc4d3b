Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What every test starts from: a scratch copy of the sample simulator, set up by the stand-in
''' installer with its own appdata and TEMP folders, and a way to answer the programs' message
''' boxes so that no test waits on one.
''' </summary>
Module Симулятор
    Public ReadOnly Win1251 As Text.Encoding = Text.Encoding.GetEncoding(1251)

    ''' <summary>Returns the scratch folder, which holds Simulator, Install and appdata.</summary>
    Public Function Установить() As String
        Dim Корень As String = IO.Path.GetTempPath() & "throttle-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        FileIO.FileSystem.CopyDirectory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Simulator"), Корень & "/Simulator")
        Environment.SetEnvironmentVariable("appdata", Корень & "/appdata")
        Environment.SetEnvironmentVariable("TEMP", Корень)
        Installer.Установщик.Установить(Корень & "/Simulator", Корень & "/Install")
        Return Корень
    End Function

    ''' <summary>Runs Действие, closes each message box it opens with Ответ and returns their count.</summary>
    Public Function Ответить(ByVal Ответ As DialogResult, ByVal Действие As Action) As Integer
        Dim Отвеченные As New HashSet(Of Form)
        Dim Таймер As New Timer With {.Interval = 200}
        AddHandler Таймер.Tick, Sub()
                                    For Each Окно As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If Окно.GetType().Name = "MessageBoxForm" Then
                                            Окно.DialogResult = Ответ
                                            Отвеченные.Add(Окно)
                                        End If
                                    Next
                                End Sub
        Таймер.Start()
        Try
            Действие()
        Finally
            Таймер.Dispose()
        End Try
        Return Отвеченные.Count
    End Function

    Public Function Строки(ByVal Путь As String) As String()
        Return IO.File.ReadAllLines(Путь, Win1251)
    End Function

    ''' <summary>The WindowNN list lines and the section headers of a Panel.cfg, in file order.</summary>
    Public Function Окна(ByVal Путь As String) As String()
        Return Строки(Путь).Where(Function(s) s.StartsWith("[") OrElse s Like "[Ww]indow##=*").ToArray()
    End Function

    ''' <summary>
    ''' Writes a Panel.cfg listing the windows Названия, each with a section of one gauge, or the
    ''' FA18 block for "Индикатор РУД", and a [Vcockpit01] with Гауг gauges G0, G1…: Пустых blank
    ''' lines stand after the first, and the gauge numbered Ontop is the ontop gauge.
    ''' </summary>
    Public Sub Записать_cfg(ByVal Путь As String, ByVal Названия As String(), ByVal Гауг As Integer, Optional ByVal Пустых As Integer = 0, Optional ByVal Ontop As Integer = -1)
        Dim Текст As New List(Of String) From {"[Window Titles]"}
        Текст.AddRange(Названия.Select(Function(Имя, N) "Window" & N.ToString("00") & "=" & Имя))
        For N As Integer = 0 To Названия.Length - 1
            Текст.AddRange({"", "[Window" & N.ToString("00") & "]"})
            If Названия(N) = "Индикатор РУД" Then
                Текст.AddRange({"ident = 1028", "size_mm=80,190", "Visible = 1", "window_size=0.06,0.26", "window_pos=0.93,0.13", "alpha_blend=0.6", "gauge00=THROTTLEINDICATOR!FA18,0,0,0,0"})
            Else
                Текст.Add("gauge00=X!" & Названия(N) & ", 0,0,1,1")
            End If
        Next
        Текст.AddRange({"", "[Vcockpit01]"})
        For N As Integer = 0 To Гауг - 1
            Текст.Add("gauge" & N.ToString("00") & "=" & If(N = Ontop, "THROTTLEINDICATOR!ontop,2,2,2,2", "X!G" & N & ", 0,0,1,1"))
            If N = 0 Then Текст.AddRange(Enumerable.Repeat("", Пустых))
        Next
        Текст.AddRange({"", "[Default View]"})
        IO.File.WriteAllLines(Путь, Текст, Win1251)
    End Sub
End Module
