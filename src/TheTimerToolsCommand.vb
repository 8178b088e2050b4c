' Registers a Rhino command whose work is done by a RhinoScript (VBScript) program that is built
' as one string and passed to Rhino's RunScript. The script asks for one of four options and
' dispatches on the answer. Start and stop append a line to a text log in the temp folder,
' TimerLog opens that log, and SetProjectNumber stores a number in the document's data. StartStop
' and SetProjectNumber share the "ProjectInfo" section: "Number" holds the project number, and
' "State" holds the last start or stop prefix. StartStop calls SetProjectNumber first when no
' number is stored.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RMA.Collections

Public Class TheTimerToolsCommand
    Inherits RMA.Rhino.MRhinoScriptCommand
    ''' <summary>
    ''' Rhino identifies the command by this GUID, so it must stay unique and unchanged between
    ''' builds or Rhino sees a different command.
    ''' </summary>
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("{84b6fece-7d8d-4714-946a-c6cbd9950140}")
    End Function

    ''' <summary>
    ''' The name typed at Rhino's command line to run this command.
    ''' </summary>
    Public Overrides Function EnglishCommandName() As String
        Return "TimerTools"
    End Function

    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        ' Runs on every invocation, before the script text is built and run.
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        ' "!" cancels any command in progress, and "-_RunScript" is the command-line,
        ' English-named form. The open parenthesis lets the script span many lines until the ")"
        ' appended at the end. Every piece ends with vbCrLf so each VBScript statement is on its
        ' own line.
        Dim script As String = "! -_RunScript (" & vbCrLf
        script &= "Option Explicit" & vbCrLf
        ' The call can precede Sub Timer because VBScript reads all procedures in a script before
        ' running its top-level statements.
        script &= "Call Timer()" & vbCrLf
        script &= "Sub Timer()" & vbCrLf
        ' Four elements, indexes 0 to 3. GetString shows them as clickable options, and the Select
        ' Case compares the result against the same entries, so renaming an option only means
        ' editing its array entry.
        script &= vbTab & "Dim arrOptions(3), strResult, strChoice" & vbCrLf
        script &= vbTab & "arrOptions(0) = ""StartTimer""" & vbCrLf
        script &= vbTab & "arrOptions(1) = ""StopTimer""" & vbCrLf
        script &= vbTab & "arrOptions(2) = ""TimerLog""" & vbCrLf
        script &= vbTab & "arrOptions(3) = ""SetProjectNumber""" & vbCrLf
        script &= vbTab & "strResult = Rhino.GetString(""Timer Tools "",, arrOptions)" & vbCrLf
        ' GetString returns Null when the prompt is cancelled, and then nothing runs; text that
        ' matches no option falls through the Select Case without any action.
        script &= vbTab & "If Not IsNull(strResult) Then" & vbCrLf
        script &= vbTab & vbTab & "Select Case strResult" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Case arrOptions(0) 'start timer" & vbCrLf
        ' The prefix is used both as the start of the log line and as the stored State. "STOP
        ' project #" has two spaces so it is the same length as "Start project #", which keeps log
        ' entries aligned.
        script &= vbTab & vbTab & vbTab & vbTab & "strChoice = ""Start project #""" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "StartStop strChoice" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Case arrOptions(1) 'stop timer" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "strChoice = ""STOP  project #""" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "StartStop strChoice" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Case arrOptions(2) 'view" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "OpenTimer" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Case arrOptions(3) 'proj number" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "SetProjectNumber" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "End Select" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= "End Sub" & vbCrLf
        script &= "Sub StartStop(strChoice)" & vbCrLf
        script &= vbTab & "Dim CurrentMinute" & vbCrLf
        ' If no number is stored, the user is prompted and the value is read again. If that prompt
        ' is cancelled, the value stays Null, and VBScript's & treats Null as empty, giving "Start
        ' project # at ...".
        script &= vbTab & "Dim strProjectNumber : strProjectNumber = Rhino.GetDocumentData(""ProjectInfo"", ""Number"")" & vbCrLf
        script &= vbTab & "If IsNull(strProjectNumber) Then" & vbCrLf
        script &= vbTab & vbTab & "Call SetProjectNumber()" & vbCrLf
        script &= vbTab & vbTab & "strProjectNumber = Rhino.GetDocumentData(""ProjectInfo"", ""Number"")" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "' experimental" & vbCrLf
        ' Warns when the stored State equals the new choice, for example Start twice without a
        ' Stop. It does not stop the entry; State is then overwritten with strChoice in every
        ' case.
        script &= vbTab & "Dim strProjectInProgress : strProjectInProgress = Rhino.GetDocumentData(""ProjectInfo"", ""State"")" & vbCrLf
        script &= vbTab & "If NOT IsNull(strProjectInProgress) Then" & vbCrLf
        script &= vbTab & vbTab & "If strProjectInProgress = strChoice Then 'oh, they match" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.MessageBox ""This project may already be in progress! You may wish to check the timer log.""" & vbCrLf
        script &= vbTab & vbTab & "End if" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "Call Rhino.SetDocumentData(""ProjectInfo"", ""State"", strChoice)" & vbCrLf
        script &= vbTab & "' end experiment" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        ' GetSpecialFolder(2) is the system temporary folder. The log path built here must match
        ' the one in OpenTimer. A missing file is created empty.
        script &= vbTab & "Set objFso = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf
        script &= vbTab & "Dim FileLocation : FileLocation = objFso.GetSpecialFolder(2) + ""\TimeTracker.txt""" & vbCrLf
        script &= vbTab & "If Not objFso.FileExists(FileLocation) Then" & vbCrLf
        script &= vbTab & vbTab & "objFso.CreateTextFile(FileLocation)" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "Set objFso = Nothing" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "CurrentMinute = Minute(now)" & vbCrLf
        script &= vbTab & "If CurrentMinute < 10 Then" & vbCrLf
        script &= vbTab & vbTab & "CurrentMinute = ""0"" & CurrentMinute" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        ' The leading vbCrLf puts each entry on a new line. With number 1234 at 2:05 PM, the text
        ' is "Start project #1234 at 14:05 on " followed by the long date in the system's format.
        script &= vbTab & "Dim strToWrite : strToWrite = vbCrLf & strChoice & strProjectNumber & "" at "" & FormatDateTime(Now(), vbShortTime) & "" on "" & FormatDateTime(Now(), vbLongDate)" & vbCrLf
        script &= vbTab & "Dim objFSO, objFile" & vbCrLf
        script &= vbTab & "Set objFSO = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf
        script &= vbTab & "If (objFSO.FileExists(FileLocation)) Then" & vbCrLf
        ' 8 opens for appending, True creates the file if it is missing, and -2 uses the system
        ' default encoding.
        script &= vbTab & vbTab & "Set objFile = objFSO.OpenTextFile(FileLocation, 8, True, -2)" & vbCrLf
        script &= vbTab & vbTab & "Call objFile.Write(strToWrite)" & vbCrLf
        script &= vbTab & vbTab & "Call objFile.Close()" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "Set objFile = Nothing" & vbCrLf
        script &= vbTab & vbTab & "Set objFSO = Nothing" & vbCrLf
        script &= "    " & vbCrLf
        script &= vbTab & vbTab & "Call Rhino.Print(""Script created by Sam Porter with lots of help from Alex Lindqvist"")" & vbCrLf
        ' Echoes the logged entry to the command line.
        script &= vbTab & vbTab & "Call Rhino.Print(strToWrite)" & vbCrLf
        script &= vbTab & "Else" & vbCrLf
        ' Reached only if the file still does not exist after the create step above.
        script &= vbTab & vbTab & "Call MsgBox(""File not found"")" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= "End Sub" & vbCrLf
        ' Makes sure the log exists, prints its path, then passes it to Rhino's _Run to open it.
        ' CHR(34) quotes the path so folders with spaces work, and vbFalse keeps the command from
        ' being echoed.
        script &= "Sub OpenTimer()" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Dim objFso" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Set objFso = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf
        script &= vbTab & "Dim FileLocation : FileLocation = objFso.GetSpecialFolder(2) + ""\TimeTracker.txt""" & vbCrLf
        script &= vbTab & "If Not objFso.FileExists(FileLocation) Then" & vbCrLf
        script &= vbTab & vbTab & "objFso.CreateTextFile(FileLocation)" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "Set objFso = Nothing" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Rhino.Print Filelocation" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Call Rhino.Print(""Script created by Sam Porter - www.toolmaker.example"")" & vbCrLf
        script &= vbTab & "Rhino.Command ""_run "" + CHR(34) + FileLocation + CHR(34), vbfalse" & vbCrLf
        script &= vbTab & vbCrLf
        script &= "End Sub" & vbCrLf
        ' The prompt asks to enter a number or to change the existing one. A cancelled StringBox
        ' returns Null, and then the stored number is left unchanged.
        script &= "Sub SetProjectNumber()" & vbCrLf
        script &= vbTab & "Dim OldProjectNumber, NewProjectNumber, TextForStringBox" & vbCrLf
        script &= vbTab & "OldProjectNumber = Rhino.GetDocumentData(""ProjectInfo"", ""Number"") " & vbCrLf
        script &= vbTab & "If IsNull(OldProjectNumber) Then" & vbCrLf
        script &= vbTab & vbTab & "OldProjectNumber = ""Undefined""" & vbCrLf
        script &= vbTab & vbTab & "TextForStringBox = ""Enter a Project # for this document:""" & vbCrLf
        script &= vbTab & "Else" & vbCrLf
        script &= vbTab & vbTab & "TextForStringBox = ""Change Project # for this document from "" & OldProjectNumber & "":""" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "NewProjectNumber = Rhino.StringBox(TextForStringBox, , ""Project Number"")" & vbCrLf
        script &= vbTab & "If Not IsNull(NewProjectNumber) Then" & vbCrLf
        script &= vbTab & vbTab & "Call Rhino.SetDocumentData(""ProjectInfo"", ""Number"", NewProjectNumber)" & vbCrLf
        script &= vbTab & vbTab & "Call Rhino.Print(""Script created by Sam Porter - www.toolmaker.example"")" & vbCrLf
        script &= vbTab & vbTab & "Call Rhino.Print(""Project number set to "" & NewProjectNumber & ""."")" & vbCrLf
        script &= vbTab & "Else" & vbCrLf
        script &= vbTab & vbTab & "Call Rhino.Print(""No data added"")" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= "End Sub" & vbCrLf
        ' Closes the parenthesised block opened by "-_RunScript (".
        script &= ")"
        RhUtil.RhinoApp().RunScript(script, 0)

        ' Success is returned once RunScript returns, whatever the script did or whether it was
        ' cancelled.
        Return IRhinoCommand.result.success
    End Function
End Class
