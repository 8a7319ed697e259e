Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.IO


''' <summary>
''' Updates the TELROBEX-MIS-SYS program that lives in this updater's own folder, then starts it
''' again. Load kills any running copies and sets Target, the base URL that the Tick handler reads
''' for every download, so Load has to run before the first Tick. Shown only arms a timer. Its first
''' Tick does all the work synchronously on the UI thread: a wait of about 3.7 seconds, then, for
''' each listed dependency file in the startup folder or its locales subfolder, a download only if
''' that file is missing. The main executable is always fetched under a temporary .new name, swapped
''' in for the old one and launched, and then the form closes.
''' </summary>
Public Class SYS_UPDATE
    Private ReadOnly ds2 As New DataSet
    ''' <summary>
    ''' Load runs before Shown, so the running program is stopped and Target is chosen before the
    ''' timer can fire and start the file work.
    ''' </summary>
    Private Sub SYS_UPDATE_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' GetProcessesByName takes the process name without the .exe extension and returns every
        ' running instance, so each copy is killed, not just the first. Kill is not wrapped in a
        ' Try, so an exception from it leaves Load early and skips the Target assignment below.
        For Each proc As Process In Process.GetProcessesByName("TELROBEX-MIS-SYS")
            ' Kill requests termination and returns without waiting for the process to exit, so
            ' locks on its executable and DLLs can linger briefly. The wait in Tick comes before
            ' any file is checked, written or deleted.
            proc.Kill()
        Next
        資料數 = 104
        ' The SYS_UPDATE_TARGET environment variable overrides the built-in base URL, and If(...)
        ' falls back to the built-in value only when the variable is not set at all. Root-level
        ' files are requested as Target & filename with nothing in between, so Target must end in
        ' a slash, as the default does. For example, a base ending in "/" followed by "libcef.dll"
        ' gives one clean path segment.
        Target = If(Environment.GetEnvironmentVariable("SYS_UPDATE_TARGET"), "https://updates.example/ERP/TELROBEX/")

    End Sub
    ''' <summary>
    ''' Enabling the timer here, instead of doing the work directly, lets Shown return so the window
    ''' is painted before the long blocking update starts in the first Tick.
    ''' </summary>
    Private Sub SYS_UPDATE_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        計算分流.Enabled = True


    End Sub

    Private Sub 計算分流_Tick(sender As Object, e As EventArgs) Handles 計算分流.Tick
        計算分流.Enabled = False

        ' MyModule1.進度條 is called once before each step: before and after the wait, before every
        ' file block, and around the executable swap. Adding or removing a file block therefore
        ' changes how many times it is called in one run.
        MyModule1.進度條()
        Dim path As String
        ' The wait happens before any file is touched. Because of the 1234.0 scaling inside Delay,
        ' 30000 here means about 3.7 seconds.
        Delay(30000)
        MyModule1.進度條()
        ' Application.StartupPath is the folder of the running updater and has no trailing
        ' backslash, which is why every local path below inserts "\" explicitly. All dependencies
        ' and the replaced program go into this folder.
        path = Application.StartupPath
        MyModule1.進度條()
        Dim filename As String
        filename = "CefSharp.BrowserSubprocess.Core.dll"
        ' Every block follows the same pattern: a file is downloaded only when it is absent
        ' locally, so an existing copy is never refreshed even if the server's copy differs. Only
        ' the main executable at the end is fetched unconditionally, and files already present are
        ' skipped on a later run.
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            ' This two-argument DownloadFile blocks the UI thread until the transfer ends and does
            ' not overwrite. Nothing here catches its exceptions, so a network error or a name
            ' missing on the server leaves Tick at this point. The later files are then not
            ' fetched and the executable swap never happens.
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        ' The .pdb and .xml companions are handled exactly like the .dll files, so the server must
        ' hold every listed name. A missing one stops the run at that file just as a missing
        ' assembly would.
        filename = "CefSharp.BrowserSubprocess.Core.pdb"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.BrowserSubprocess.exe"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.BrowserSubprocess.pdb"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.Core.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.Core.pdb"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.Core.Runtime.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.Core.Runtime.pdb"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.Core.Runtime.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.Core.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.pdb"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.WinForms.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.WinForms.pdb"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.WinForms.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "CefSharp.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        ' The files from here to vulkan-1.dll also go straight into the startup folder and use the
        ' root URL form, Target & filename.
        filename = "chrome_100_percent.pak"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "chrome_200_percent.pak"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "chrome_elf.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "d3dcompiler_47.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "icudtl.dat"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "libcef.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "libEGL.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "libGLESv2.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "resources.pak"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "snapshot_blob.bin"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "v8_context_snapshot.bin"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "vk_swiftshader.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "vk_swiftshader_icd.json"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "vulkan-1.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        ' The blocks run in the order written, so when one download fails, every file listed
        ' before it is present and every file after it, including the new executable, is still
        ' missing.
        filename = "DotNetBarcode.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        ' Dir returns a non-empty name when the path is found, so MkDir runs only when locales is
        ' not yet there. The locale files below are saved inside this folder, so it has to exist
        ' before the first of them is written.
        If Dir(path & "\" & "locales", vbDirectory) <> "" Then
        Else
            MkDir(path & "\" & "locales")
        End If
        MyModule1.進度條()
        filename = "af.pak"
        ' Locale files are checked under path\locales\ and requested from Target & "/" &
        ' "locales/" & filename. With a Target that already ends in a slash, the URL therefore has
        ' two slashes before locales, for example ".../TELROBEX//locales/af.pak", and the server
        ' has to answer to that form.
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "am.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ar.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "bg.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "bn.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ca.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "cs.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "da.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "de.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "el.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        ' Region-tagged names such as en-GB and en-US are used unchanged, with their hyphen and
        ' case, for both the local file name and the URL segment.
        filename = "en-GB.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "en-US.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "es.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "es-419.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "et.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "fa.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "fi.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "fil.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "fr.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "gu.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "he.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "hi.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "hr.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "hu.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "id.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "it.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ja.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "kn.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ko.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "lt.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "lv.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ml.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "mr.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ms.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "nb.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "nl.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "pl.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "pt-BR.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "pt-PT.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ro.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ru.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "sk.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "sl.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "sr.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "sv.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "sw.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ta.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "te.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "th.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "tr.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "uk.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "ur.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "vi.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "zh-CN.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        filename = "zh-TW.pak"
        If System.IO.File.Exists(path & "\" & "locales\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & "/" & "locales/" & filename, path & "\" & "locales\" & filename)
        End If
        MyModule1.進度條()
        ' After the locale group, the remaining dependency files go back to the root folder and
        ' the Target & filename URL form, without the extra slash.
        filename = "Telerik.WinControls.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.WinControls.PdfViewer.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.WinControls.PdfViewer.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.WinControls.UI.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.WinControls.UI.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.WinControls.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.Windows.Documents.Core.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.Windows.Documents.Core.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.Windows.Documents.Fixed.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.Windows.Documents.Fixed.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.Windows.Zip.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "Telerik.Windows.Zip.xml"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()
        filename = "TelerikCommon.dll"
        If System.IO.File.Exists(path & "\" & filename) Then
        Else
            My.Computer.Network.DownloadFile(Target & filename, path & "\" & filename)
        End If
        MyModule1.進度條()

        ' The main executable is always downloaded, whether or not a copy exists. It is saved
        ' under a .new name first, so the current TELROBEX-MIS-SYS.exe stays untouched if the
        ' transfer fails. This overload shows no UI, allows a 100000 ms timeout and overwrites, so
        ' a .new file left by an earlier interrupted run is replaced instead of raising an error.
        My.Computer.Network.DownloadFile(Target & "TELROBEX-MIS-SYS.exe", path & "\" & "TELROBEX-MIS-SYS.exe.new", "", "", False, 100000, True)
        ' File.Move throws when the destination already exists, so the old executable is deleted
        ' first. A running executable cannot be deleted on Windows, which is why Load kills the
        ' program. Between this delete and the move below, the folder holds only the .new file
        ' under that name.
        If System.IO.File.Exists(path & "\" & "TELROBEX-MIS-SYS.exe") Then
            '檔案存在，執行刪除
            System.IO.File.Delete(path & "\" & "TELROBEX-MIS-SYS.exe")
        End If
        MyModule1.進度條()
        ' The rename stays within the same folder. If it throws, the new program is left under the
        ' .exe.new name and nothing is launched.
        System.IO.File.Move(path & "\" & "TELROBEX-MIS-SYS.exe.new", path & "\" & "TELROBEX-MIS-SYS.exe")

        MyModule1.進度條()
        ' Shell starts the newly moved executable in a normal, focused window and returns without
        ' waiting for it, so the new program keeps running as its own process after this form
        ' closes.
        Shell(path & "\" & "TELROBEX-MIS-SYS.exe", AppWinStyle.NormalFocus)
        ' Closing the form ends the update once the new program has been started.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Busy-wait used by Tick. It measures elapsed DateTime ticks from a start time and calls
    ''' DoEvents on each pass, so the form keeps repainting and handling input while it waits. The
    ''' loop never sleeps, so it keeps a CPU core busy for the whole wait. Interval is ByRef but
    ''' only read, so a caller passing a literal such as 30000 is unaffected.
    ''' </summary>
    Sub Delay(ByRef Interval As Double)
        '---------------------------------------------
        '功能說明：延遲之副程式
        '---------------------------------------------
        Dim StartTime As Date
        Dim StopTime As Double
        StartTime = Date.Now
        ' The threshold is Interval times 1234.0, compared against raw ticks of 100 ns each.
        ' Interval 30000 gives 37,020,000 ticks, about 3.7 seconds, and Interval 1000 gives
        ' 1,234,000 ticks, about 0.12 seconds.
        StopTime = Interval * 1234.0
        ' Date.Now follows the wall clock, so if the system time changes during the wait, the loop
        ' can end early or run longer than intended.
        Do While Date.Now.Ticks - StartTime.Ticks < StopTime
            ' DoEvents handles every queued message, including timer ticks and clicks. This is why
            ' the Tick handler disables its timer before calling Delay.
            System.Windows.Forms.Application.DoEvents()
        Loop


    End Sub
End Class
