' Each test works in a new folder of its own as the current folder, where Form1 reads its fixed
' file names. Run under Xvfb with stubs/ first on PATH and MONO_IOMAP=all, as the README says.
Public Class Form1Tests

    Public Sub New()
        ' The random name gives each test a fresh, empty folder, so a file written by one test,
        ' such as Codigo1.txt, can never turn up in another test's missing-file case.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Sub

    ' Runs acao while a timer closes each dialog it opens (MessageBox.Show is modal, and under Mono
    ' its dialog is an open form); returns how many were closed.
    Private Shared Function FecharDialogos(principal As Form, acao As Action) As Integer
        ' HashSet.Add returns False for a form it already holds, so a dialog that is still open on
        ' a later tick is neither closed again nor counted twice.
        Dim fechados As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' The forms are copied with ToList first because closing
                                       ' one changes Application.OpenForms while the loop walks
                                       ' it; when principal is Nothing, every open form counts.
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If f IsNot principal AndAlso fechados.Add(f) Then f.Close()
                                       Next
                                   End Sub
            timer.Start()
            ' acao runs synchronously, and the timer's ticks are handled by the modal dialog's own
            ' message loop, which is how a dialog gets closed before acao returns.
            acao()
        End Using
        Return fechados.Count
    End Function

    ' Shows a Form1, fills its Resultado box and clicks the named button; returns the box's text.
    Private Shared Function Clicar(botao As String, ByRef dialogos As Integer) As String
        Using form As New Form1()
            form.Show()
            form.Controls("txtOutPut").Text = "antes"
            ' Setting the box to "antes" before the click lets the caller tell whether the
            ' button's handler wrote to it at all.
            dialogos = FecharDialogos(form, Sub() CType(form.Controls(botao), Button).PerformClick())
            Return form.Controls("txtOutPut").Text
        End Using
    End Function

    Private Shared Function RodarMono(argumentos As String, Optional espera As Integer = 60000) As Process
        Dim inicio As New ProcessStartInfo("mono", argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim processo As Process = Process.Start(inicio)
        ' A wait of 0 returns at once, which lets Inicio_AbreAJanelaESegueRodando watch a program
        ' that keeps running.
        processo.WaitForExit(espera)
        Return processo
    End Function

    <Fact>
    Public Sub Inicio_AbreAJanelaESegueRodando()
        Dim programa As Process = RodarMono("""" & GetType(Form1).Assembly.Location & """", 0)
        Try
            Dim janela As String = ""
            ' Polls up to 60 times at 500 ms, about 30 s in all, and stops early if the program
            ' exits or a window titled "Compilador VB" shows up in the xwininfo tree.
            For tentativa As Integer = 1 To 60
                If programa.HasExited Then Exit For
                Threading.Thread.Sleep(500)
                Dim xwininfo As Process = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                janela = xwininfo.StandardOutput.ReadToEnd()
                xwininfo.WaitForExit()
                If janela.Contains("""Compilador VB""") Then Exit For
            Next
            Assert.Contains("""Compilador VB""", janela)
            ' Once the window is there, the program must still be running rather than having shown
            ' it and quit.
            Assert.False(programa.HasExited)
        Finally
            If Not programa.HasExited Then programa.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub GerarExe_EscreveCodigo1csExeQueRoda()
        File.WriteAllText("Codigo1.cs", "class P { static void Main() { System.Console.WriteLine(6 * 7); } }")
        Dim dialogos As Integer
        Clicar("btnGerarExe", dialogos)
        Assert.Equal(2, dialogos)
        ' The output name swaps the dot for "__": Codigo1.cs becomes Codigo1__cs.exe, and running
        ' it prints 6 * 7 as 42.
        Assert.Equal("42", RodarMono("Codigo1__cs.exe").StandardOutput.ReadToEnd().Trim())
    End Sub

    <Fact>
    Public Sub CompilarExecutavel_CaminhosDeErro()
        File.WriteAllText("Quebrado.cs", "class P { static void Main() { int x = ; } }")
        ' Source that does not compile must give at least two dialogs and no executable.
        Assert.True(FecharDialogos(Nothing, Sub() Assert.False(Form1.CompilarExecutavel("Quebrado.cs"))) >= 2)
        Assert.False(File.Exists("Quebrado__cs.exe"))

        File.WriteAllText("Prog.txt", "")
        ' An unsupported .txt extension fails with exactly one dialog, even though the file is
        ' empty.
        Assert.Equal(1, FecharDialogos(Nothing, Sub() Assert.False(Form1.CompilarExecutavel("Prog.txt"))))
    End Sub

    <Fact>
    Public Sub CompilarExecutavel_FonteVbEmMaiusculas()
        ' The upper-case .VB extension must still be compiled as VB, giving Prog__VB.exe.
        File.WriteAllText("Prog.VB", "Module M" & vbLf & "Sub Main()" & vbLf & "System.Console.WriteLine(6 * 7)" & vbLf & "End Sub" & vbLf & "End Module")
        FecharDialogos(Nothing, Sub() Assert.True(Form1.CompilarExecutavel("Prog.VB")))
        Assert.Equal("42", RodarMono("Prog__VB.exe").StandardOutput.ReadToEnd().Trim())
    End Sub

    <Fact>
    Public Sub LerExecutar_MostraOResultadoDoTrecho()
        File.WriteAllText("Codigo1.txt", "txtOutput.Text = ""Soma: "" & (2 + 3)")
        Dim dialogos As Integer
        ' The snippet works out "Soma: " & (2 + 3) as "Soma: 5", and a successful run shows no
        ' dialog.
        Assert.Equal("Soma: 5", Clicar("btnLerExecutar", dialogos))
        Assert.Equal(0, dialogos)
    End Sub

    <Fact>
    Public Sub LerExecutar_CaminhosDeErro()
        Dim dialogos As Integer
        ' No Codigo1.txt: one dialog, nothing compiled.
        Assert.Equal("antes", Clicar("btnLerExecutar", dialogos))
        Assert.Equal(1, dialogos)

        File.WriteAllText("Codigo1.txt", "txtOutput.Text = naoDeclarada")
        ' An undeclared name fails to compile, so the box keeps "antes" and one dialog is shown.
        Assert.Equal("antes", Clicar("btnLerExecutar", dialogos))
        Assert.Equal(1, dialogos)

        File.WriteAllText("Codigo1.txt", "txtOutput.Text = ""parcial""" & vbLf & "Throw New InvalidOperationException()")
        ' The assignment made before the Throw stays in the box, and the exception is reported in
        ' a single dialog.
        Assert.Equal("parcial", Clicar("btnLerExecutar", dialogos))
        Assert.Equal(1, dialogos)
    End Sub
End Class
