' Registers a Rhino command that makes sure a TimeTracker.txt log exists in the Windows temporary
' folder and then asks Rhino to run that file, so the log written by the start and stop commands
' can be opened.
Imports RMA.Rhino

Public Class TheTimerOpenCommand
    Inherits MRhinoScriptCommand

    Public Overrides Function EnglishCommandName() As String
        Return "TimerOpen"
    End Function

    Public Overrides Function CommandUUID() As Guid
        Return New Guid("cf48b899-e145-45ca-8458-38e7f1ed399e")
    End Function

    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        ' The library loader is called before the script runs, in the same order the start and
        ' stop commands use.
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        ' The script creates an empty log when none exists, so opening works before any timer
        ' entry is written. GetSpecialFolder(2) is the temporary folder, and CHR(34) quotes the
        ' path so a path with spaces reaches the Run command whole.
        Dim ScriptText As String = _
    "! -_RunScript (" & vbCrLf & _
    "Option Explicit" & vbCrLf & _
    "'Script written by Alex Sample with help from Jordan Example" & vbCrLf & _
    "'www.toolmaker.example" & vbCrLf & _
    "'Script version Monday, September 14, 2009 2:08:25 PM" & vbCrLf & _
    "Call Main()" & vbCrLf & _
    "Sub Main()" & vbCrLf & _
    "	" & vbCrLf & _
    "	" & vbCrLf & _
    "	Dim objFso" & vbCrLf & _
    "	" & vbCrLf & _
    "	Set objFso = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf & _
    "	Dim FileLocation : FileLocation = objFso.GetSpecialFolder(2) + ""\TimeTracker.txt""" & vbCrLf & _
    "	If Not objFso.FileExists(FileLocation) Then" & vbCrLf & _
    "		objFso.CreateTextFile(FileLocation)" & vbCrLf & _
    "	End If" & vbCrLf & _
    "	Set objFso = Nothing" & vbCrLf & _
    "	" & vbCrLf & _
    "	Rhino.Print Filelocation" & vbCrLf & _
    "	" & vbCrLf & _
    "	Call Rhino.Print(""Plugin created by Alex Sample - www.toolmaker.example"")" & vbCrLf & _
    "	Rhino.Command ""_run "" + CHR(34) + FileLocation + CHR(34), vbfalse" & vbCrLf & _
    "	" & vbCrLf & _
    "End Sub" & vbCrLf & _
    ")"
        RhUtil.RhinoApp().RunScript(ScriptText, 0)
        ' Success is returned once the script has been handed to Rhino, whatever the script itself
        ' does.
        Return IRhinoCommand.result.success
    End Function
End Class
