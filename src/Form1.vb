' Reads source text from files in the working directory and compiles it at run time with CodeDOM.
' One button places the text of Codigo1.txt inside a method of a generated VB class, compiles it
' in memory and calls that method with the form's output text box. The other button passes
' Codigo1.cs to CompilarExecutavel, which picks a compiler by file extension and writes an
' executable to disk. Both show each compiler error in its own message box, and then neither runs
' nor reports success.
Imports System.Xml.XPath
Imports System.Xml.Linq

Imports  System
Imports  System.Windows.Forms

Imports  System.IO
Imports  System.CodeDom.Compiler
Imports  System.Reflection


Public Class Form1

    Private Sub btnLerExecutar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles btnLerExecutar.Click

        ' -- Lendo o Codigo do Arquivo texto ------------------------------------------------
        Dim lTextoRetornado As String

        Try
            ' The relative name resolves against the current directory; if reading fails, the
            ' handler shows the message and returns before anything is compiled.
            lTextoRetornado = My.Computer.FileSystem.ReadAllText("Codigo1.txt")
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(" Erro : " & ex.Message)
            Return
        End Try

        ' -- Executando o Codigo Lido ----------------------------------------------------------------

        Dim lTextoACompilar As XElement = <code>
                       Imports System
                       Imports System.Windows.Forms

                       Public Class TempClass
                           Public Sub ResultadoTexto(ByVal txtOutput As TextBox)
                               <%= lTextoRetornado %>
                           End Sub
                       End Class
                   </code>

        ' Value returns the element's text without markup, so the file contents reach the compiler
        ' as written, as the body of ResultadoTexto; they must therefore be VB statements, which
        ' may use the txtOutput parameter.
        Try
            Dim myProvider As New VBCodeProvider()
            Dim objCompilerParameters As New CodeDom.Compiler.CompilerParameters()

            ' Adicionando libraries necessarias , para o compilador fazer o Linker
            objCompilerParameters.ReferencedAssemblies.Add("mscorlib.dll")
            ' The file's code can only use types from these referenced assemblies, which also back
            ' the template's Imports lines.
            objCompilerParameters.ReferencedAssemblies.Add("System.dll")
            objCompilerParameters.ReferencedAssemblies.Add("System.Windows.Forms.dll")
            objCompilerParameters.GenerateExecutable = False
            ' No file is written; the assembly exists only through CompiledAssembly.
            objCompilerParameters.GenerateInMemory = True

            Dim lCompiladorResultados As CodeDom.Compiler.CompilerResults = myProvider.CompileAssemblyFromSource(objCompilerParameters, lTextoACompilar.Value)
            ' With any error, each is shown separately and the loaded code is never run.
            If lCompiladorResultados.Errors.Count > 0 Then

                For Each o In lCompiladorResultados.Errors
                    MessageBox.Show(o.ToString())
                Next
            Else
                ' The template declares no namespace, so the bare name TempClass finds the type.
                Dim lNovaClasseTexto As Object = lCompiladorResultados.CompiledAssembly.CreateInstance("TempClass")

                ' The one-element array fills the single TextBox parameter of the late-bound
                ' ResultadoTexto call; exceptions raised during the call land in the Catch below.
                Dim args() As Object = New Object() {Me.txtOutPut}
                lNovaClasseTexto.GetType().InvokeMember("ResultadoTexto", _
                                                                        BindingFlags.InvokeMethod, Nothing, _
                                                                                           lNovaClasseTexto, args)
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show("Erro : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' CompilarExecutavel already shows its own success or error messages, so this second message
    ''' appears only when it returns True.
    ''' </summary>
    Private Sub btnGerarExe_Click(sender As System.Object, e As System.EventArgs) Handles btnGerarExe.Click
        ' -- Lendo o Codigo do Arquivo fonte e gerando o EXE ------------------------------------
        If CompilarExecutavel("Codigo1.cs") Then
            System.Windows.Forms.MessageBox.Show("Arquivo EXE gerado com sucesso.")
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when a provider was chosen and compilation produced no errors.
    ''' </summary>
    Public Shared Function CompilarExecutavel(nomeFonte As [String]) As Boolean
        Dim arquivoFonte As New FileInfo(nomeFonte)

        Dim compilar As Boolean

        Dim codeProvider1 As CodeDomProvider = Nothing
        compilar = False

        ' The extension is upper-cased with the invariant culture, so "Prog.Vb" yields ".VB" and
        ' picks the VisualBasic provider; any other extension leaves the provider Nothing and
        ' skips compilation.
        If arquivoFonte.Extension.ToUpper(System.Globalization.CultureInfo.InvariantCulture) = ".CS" Then
            codeProvider1 = CodeDomProvider.CreateProvider("CSharp")
        ElseIf arquivoFonte.Extension.ToUpper(System.Globalization.CultureInfo.InvariantCulture) = ".VB" Then
            codeProvider1 = CodeDomProvider.CreateProvider("VisualBasic")
        Else
            MessageBox.Show("Arquivo de codigo deve ter uma extensão .cs ou .vb")
        End If

        If Not codeProvider1 Is Nothing Then

            ' Especifica as opcoes de compilacao -------------------------------------------
            '    GenerateExecutable = True : o resultado e um exe,
            '    OutputAssembly = nome do novo arquivo exe,
            '    GenerateInMemory = False : o compilador salva o arquivo no disco,
            '    TreatWarningsAsErrors = False : um warning nao e tratado como erro.

            Dim arquivoExe As String = [String].Format("{0}\{1}.exe", Environment.CurrentDirectory, arquivoFonte.Name.Replace(".", "__"))

            ' The output name replaces every dot, so Codigo1.cs becomes Codigo1__cs.exe in the
            ' current directory.
            Dim objCompilerParameters As New CompilerParameters()

            objCompilerParameters.GenerateExecutable = True
            objCompilerParameters.OutputAssembly = arquivoExe
            objCompilerParameters.GenerateInMemory = False
            ' Warnings alone do not add errors, so they do not block the executable.
            objCompilerParameters.TreatWarningsAsErrors = False

            ' -- Compilando ----------

            Dim resultsCompilacao As CompilerResults = codeProvider1.CompileAssemblyFromFile(objCompilerParameters, nomeFonte)

            ' When errors occurred, PathToAssembly may not point to a usable file, though it still
            ' appears in the message.
            If resultsCompilacao.Errors.Count > 0 Then
                MessageBox.Show("Erros Construindo " & nomeFonte & " em " & resultsCompilacao.PathToAssembly)
                For Each objComplilerError As CompilerError In resultsCompilacao.Errors
                    MessageBox.Show(String.Format("  {0}", objComplilerError.ToString()))
                Next

            Else
                MessageBox.Show("Fonte " & nomeFonte & " foi construido com sucesso em " & resultsCompilacao.PathToAssembly)
            End If
            ' Return the results of the compilation.
            If resultsCompilacao.Errors.Count > 0 Then
                compilar = False
            Else
                compilar = True
            End If
        End If
        ' False also covers an unsupported extension, since compilar starts as False.
        Return compilar

    End Function
End Class
