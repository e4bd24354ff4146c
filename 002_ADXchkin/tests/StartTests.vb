Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the built ADXchkin.exe under Mono as a user would, on a book folder the test makes, with
''' the update stand-in started on a folder of builds where a job needs it.
''' </summary>
Public Class StartTests
    Implements IDisposable

    Private ReadOnly bin As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "adx" & Guid.NewGuid().ToString("N"))
    Private ReadOnly book As String = Path.Combine(work, "book")
    Private ReadOnly builds As String = Path.Combine(work, "builds")
    Private ReadOnly started As New List(Of Process)
    ' The book as the README gives it: absolute, with backslashes, since "/" starts an option and
    ' Mono maps backslashes only in absolute paths. Process.Start reads "\" as one backslash.
    Private ReadOnly bookArg As String = book.Replace("/", "\\")

    Public Sub New()
        Directory.CreateDirectory(book)
        Directory.CreateDirectory(builds)
        For Each xsd As String In {"contacts.xsd", "groups.xsd", "company.xsd"}
            File.Copy(Path.Combine(bin, xsd), Path.Combine(book, xsd))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In started
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        Next
    End Sub

    ''' <summary>Starts mono with the arguments in the work folder; the book is given relative to it.</summary>
    Private Function Start(ByVal exe As String, ByVal args As String) As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(bin, exe) & """ " & args) With {
            .UseShellExecute = False, .WorkingDirectory = work, .RedirectStandardOutput = True}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim p As Process = Process.Start(info)
        started.Add(p)
        Return p
    End Function

    Private Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(60)
        Do Until condition() OrElse DateTime.Now > until
            Thread.Sleep(200)
        Loop
        Return condition()
    End Function

    Private Function BookOpened() As Boolean
        Return WaitFor(Function() File.Exists(Path.Combine(book, "contacts.xml")) AndAlso File.Exists(Path.Combine(book, "exportdir.xml")))
    End Function

    ''' <summary>Starts the update stand-in on the builds folder and waits until it listens.</summary>
    Private Sub StartUpdateServer(ParamArray ByVal rows() As String)
        File.WriteAllText(Path.Combine(builds, "builds.xml"), "<builds>" & String.Concat(rows) & "</builds>")
        Dim server As Process = Start("UpdateServer.exe", """" & builds & """")
        Assert.StartsWith("Update stand-in listening", server.StandardOutput.ReadLine())
    End Sub

    Private Shared Function Build(ByVal mode As String, ByVal version As String, ByVal bid As Integer, ByVal file As String) As String
        Return String.Format("<build><mode>{0}</mode><version>{1}</version><bid>{2}</bid><file>{3}</file></build>", mode, version, bid, file)
    End Function

    ''' <summary>A tiny managed installer that writes the marker file and exits.</summary>
    Private Sub MakeInstaller(ByVal fileName As String, ByVal marker As String)
        Dim name As New AssemblyName(Path.GetFileNameWithoutExtension(fileName))
        Dim asm As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(name, AssemblyBuilderAccess.Save, builds)
        Dim setup As TypeBuilder = asm.DefineDynamicModule(name.Name, fileName).DefineType("Setup", TypeAttributes.Public)
        Dim main As MethodBuilder = setup.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, GetType(Void), Type.EmptyTypes)
        Dim il As ILGenerator = main.GetILGenerator()
        il.Emit(OpCodes.Ldstr, marker)
        il.Emit(OpCodes.Ldstr, "installed")
        il.Emit(OpCodes.Call, GetType(File).GetMethod("WriteAllText", {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Ret)
        setup.CreateType()
        asm.SetEntryPoint(main, PEFileKinds.ConsoleApplication)
        asm.Save(fileName)
    End Sub

    <Fact>
    Public Sub OpensTheAddressBookOnTheFolder()
        File.WriteAllText(Path.Combine(book, "contacts.xml"), "<contacts><contact><fname>Ann</fname><lname>Smith</lname><ename>ann@x.com</ename></contact></contacts>")
        Dim adx As Process = Start("ADXchkin.exe", bookArg)
        Assert.True(BookOpened())
        Assert.Contains("ann@x.com", File.ReadAllText(Path.Combine(book, "contacts.xml")))
        Assert.False(adx.HasExited)
    End Sub

    ''' <summary>
    ''' The update is fetched chunk by chunk: the installer's size is not a multiple of ten, so its
    ''' last chunk holds the rest; the new ADXchkin.exe's is, so its last chunk is empty.
    ''' </summary>
    <Fact>
    Public Sub UpdateDownloadsAndRunsTheNewerBuild()
        Dim marker As String = Path.Combine(work, "installer-ran")
        MakeInstaller("setup110.exe", marker)
        Assert.NotEqual(0L, New FileInfo(Path.Combine(builds, "setup110.exe")).Length Mod 10)
        Dim newChkin(12339) As Byte
        Call New Random(7).NextBytes(newChkin)
        File.WriteAllBytes(Path.Combine(builds, "newchkin.bin"), newChkin)
        File.WriteAllText(Path.Combine(builds, "old.bin"), "old")
        StartUpdateServer(Build("ADX", "1.05", 11, "old.bin"), Build("ADX", "1.10", 12, "setup110.exe"), Build("ADXchkin", "1.03", 20, "newchkin.bin"))

        Dim adx As Process = Start("ADXchkin.exe", bookArg & "/v 1.07/b ADX/chkin someone@example.com")
        Assert.True(adx.WaitForExit(60000))
        Assert.Equal(File.ReadAllBytes(Path.Combine(builds, "setup110.exe")), File.ReadAllBytes(Path.Combine(book, "downloads", "setup110.exe")))
        Assert.Equal(newChkin, File.ReadAllBytes(Path.Combine(book, "downloads", "ADXchkin.exe")))
        Assert.Equal("installed", File.ReadAllText(marker))
        Assert.False(File.Exists(Path.Combine(book, "contacts.xml")))
    End Sub

    <Fact>
    Public Sub WithNoNewerBuildTheAddressBookOpens()
        StartUpdateServer(Build("ADX", "1.05", 11, "old.bin"))
        Dim adx As Process = Start("ADXchkin.exe", bookArg & "/v 1.07/b ADX/chkin someone@example.com")
        Assert.True(BookOpened())
        Assert.False(Directory.Exists(Path.Combine(book, "downloads")))
        BookStaysOpenUntilExit(adx)
    End Sub

    ''' <summary>With no service to ask, the error is shown; once it is answered the book opens.</summary>
    <Fact>
    Public Sub UnreachableServiceShowsTheStartupIssue()
        Dim adx As Process = Start("ADXchkin.exe", bookArg & "/v 1.07/b ADX/chkin someone@example.com")
        Dim window As String = WindowNamed("ADX Startup Issue")
        XDoTool("windowfocus --sync " & window & " key --window " & window & " Return")
        Assert.True(BookOpened())
        BookStaysOpenUntilExit(adx)
    End Sub

    ''' <summary>
    ''' The book's window is still shown, and the program still runs, some seconds after the window
    ''' appeared; the book's Exit button then ends the program.
    ''' </summary>
    Private Sub BookStaysOpenUntilExit(ByVal adx As Process)
        Dim window As String = WindowNamed("Address Book$")
        Thread.Sleep(3000)
        Assert.Equal(window, XDoTool("search --onlyvisible --name ""Address Book$"""))
        Assert.False(adx.HasExited)
        ' The middle of Exit (cmdCancel), at its place in the book's window.
        XDoTool("mousemove --window " & window & " 815 380 click 1")
        Assert.True(adx.WaitForExit(10000))
    End Sub

    ''' <summary>Waits for a shown window whose name fits the pattern and gives its id.</summary>
    Private Function WindowNamed(ByVal pattern As String) As String
        Dim window As String = ""
        Assert.True(WaitFor(Function()
                                window = XDoTool("search --onlyvisible --name """ & pattern & """")
                                Return window <> ""
                            End Function))
        Return window
    End Function

    Private Shared Function XDoTool(ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd().Trim()
        p.WaitForExit()
        Return output
    End Function
End Class
