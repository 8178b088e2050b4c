' Two Rhino commands append a start or a stop entry for the current document's project to
' TimeTracker.txt in the Windows temporary folder, the same log the TimerOpen command opens. Each
' command builds a RhinoScript program as text and hands it to Rhino. That script reads the
' project number from document data under section ProjectInfo, entry Number, and prompts for it
' when it is missing. Start and stop are independent: neither checks that the other has run, so
' the log is just a sequence of lines read in order.
Imports RMA.Rhino

Public Class TheTimerStartCommand
  Inherits MRhinoScriptCommand

  ''' <summary>
  ''' TimerStart is the name typed at the Rhino command line. The GUID below is fixed and differs
  ''' from the ones used by the stop and open commands.
  ''' </summary>
  Public Overrides Function EnglishCommandName() As String
    Return "TimerStart"
  End Function

  Public Overrides Function CommandUUID() As Guid
    Return New Guid("40b7e2a4-fdd0-4108-a3b3-9ac076e842a4")
  End Function

  Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
' Libraries are loaded before the script text is run.
LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
' The number is read first. Only when it is Null does Define_Project_Number prompt, after which
' the number is read again. If the prompt is cancelled the number stays Null, and VBScript's &
' treats Null as empty, so the entry reads "Start project # at ..." with no number. OpenTextFile
' mode 8 appends, True creates the file if it is missing, and -2 uses the system default encoding.
' The leading vbCrLf puts each entry on its own line, so for project 42 the log gains "Start
' project #42 at <short time> on <long date>", both formatted by the system locale.
Const MY_SCRIPT As String = "! -_RunScript (" & vbCrLf & _
                            "Option Explicit" & vbCrLf & _
"'Script written by Alex Sample with help from Jordan Example" & vbCrLf & _
"'www.toolmaker.example" & vbCrLf & _
"'Script version Monday, September 14, 2009 2:08:25 PM" & vbCrLf & _
"Call Main()" & vbCrLf & _
"Sub Main()" & vbCrLf & _
"	Dim CurrentMinute" & vbCrLf & _
"	Dim strProjectNumber : strProjectNumber = Rhino.GetDocumentData(""ProjectInfo"", ""Number"")" & vbCrLf & _
"	If IsNull(strProjectNumber) Then" & vbCrLf & _
"		Call Define_Project_Number()" & vbCrLf & _
"		strProjectNumber = Rhino.GetDocumentData (""ProjectInfo"", ""Number"")" & vbCrLf & _
"	End If" & vbCrLf & _
"	" & vbCrLf & _
"	" & vbCrLf & _
"	Set objFso = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf & _
"	Dim FileLocation : FileLocation = objFso.GetSpecialFolder(2) + ""\TimeTracker.txt""" & vbCrLf & _
"	If Not objFso.FileExists(FileLocation) Then" & vbCrLf & _
"		objFso.CreateTextFile(FileLocation)" & vbCrLf & _
"	End If" & vbCrLf & _
"	Set objFso = Nothing" & vbCrLf & _
"	" & vbCrLf & _
"	" & vbCrLf & _
"	CurrentMinute = Minute(now)" & vbCrLf & _
"	If CurrentMinute < 10 Then" & vbCrLf & _
"		CurrentMinute = ""0"" & CurrentMinute" & vbCrLf & _
"	End If" & vbCrLf & _
"	Dim strToWrite : strToWrite = vbCrLf & ""Start project #"" & strProjectNumber & "" at "" & FormatDateTime(Now(), vbShortTime) & "" on "" & FormatDateTime(Now(), vbLongDate)" & vbCrLf & _
"	Dim objFSO, objFile" & vbCrLf & _
"	Set objFSO = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf & _
"	If (objFSO.FileExists(FileLocation)) Then" & vbCrLf & _
"		Set objFile = objFSO.OpenTextFile(FileLocation, 8, True, -2)" & vbCrLf & _
"		Call objFile.Write(strToWrite)" & vbCrLf & _
"		Call objFile.Close()" & vbCrLf & _
"		" & vbCrLf & _
"		Set objFile = Nothing" & vbCrLf & _
"		Set objFSO = Nothing" & vbCrLf & _
"    " & vbCrLf & _
"		Call Rhino.Print(""Plugin created by Alex Sample with lots of help from Jordan Example"")" & vbCrLf & _
"		Call Rhino.Print(strToWrite)" & vbCrLf & _
"	Else" & vbCrLf & _
"		Call MsgBox(""File not found"")" & vbCrLf & _
"	End If" & vbCrLf & _
"End Sub" & vbCrLf & _
"Sub Define_Project_Number" & vbCrLf & _
"	Dim OldProjectNumber, NewProjectNumber" & vbCrLf & _
"	Dim TextForStringBox" & vbCrLf & _
"	OldProjectNumber = Rhino.GetDocumentData(""ProjectInfo"", ""Number"") " & vbCrLf & _
"	If IsNull(OldProjectNumber) Then" & vbCrLf & _
"		OldProjectNumber = ""Undefined""" & vbCrLf & _
"		TextForStringBox = ""Enter a Project # for this document:""" & vbCrLf & _
"	Else" & vbCrLf & _
"		TextForStringBox = ""Change Project # for this document from "" & OldProjectNumber & "":""" & vbCrLf & _
"	End If" & vbCrLf & _
"	NewProjectNumber = Rhino.StringBox(TextForStringBox, ,""Project Number"")" & vbCrLf & _
"	If Not IsNull(NewProjectNumber) Then" & vbCrLf & _
"		Call Rhino.SetDocumentData(""ProjectInfo"", ""Number"", NewProjectNumber)" & vbCrLf & _
"		Call Rhino.Print(""Project number set to "" & NewProjectNumber & ""."")" & vbCrLf & _
"	Else" & vbCrLf & _
"		Call Rhino.Print(""No data added! Try again!"")" & vbCrLf & _
"	End If" & vbCrLf & _
"End Sub" & vbCrLf & _
")"
' The script is passed with 0 as the second argument. The command then reports success even when
' the prompt is cancelled or the file is not found.
RhUtil.RhinoApp().RunScript(MY_SCRIPT, 0)
  Return IRhinoCommand.result.success
  End Function

End Class

''' <summary>
''' The stop command mirrors the start command and differs only in the entry text and in the name of
''' the script's main sub.
''' </summary>
Public Class TheTimerStopCommand
  Inherits MRhinoScriptCommand

  ''' <summary>
  ''' TimerStop is the command-line name. Its GUID must stay distinct from the start and open
  ''' commands.
  ''' </summary>
  Public Overrides Function EnglishCommandName() As String
    Return "TimerStop"
  End Function

  Public Overrides Function CommandUUID() As Guid
    Return New Guid("121055e4-5d31-4c8f-8501-4b698ed7b2a0")
  End Function

  Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
' Libraries are loaded before the script runs, as in the start command.
LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
' The bare StopProjectTimer line at the top of the script calls the sub as soon as the script
' loads. The entry text "STOP  project #" has two spaces, so "project #" lines up under "Start
' project #" in the log. Each script string carries its own copy of Define_Project_Number, so any
' change to the prompt must be made in both commands. Its "Change Project #" wording is never
' reached from here, because it is only called when no number is stored.
Const MY_SCRIPT As String = "! -_RunScript (" & vbCrLf & _
                            "Option Explicit" & vbCrLf & _
"'Script written by Alex Sample with help from Jordan Example" & vbCrLf & _
"'www.toolmaker.example" & vbCrLf & _
"'Script version Monday, September 14, 2009 2:08:25 PM" & vbCrLf & _
"StopProjectTimer" & vbCrLf & _
"	" & vbCrLf & _
"Sub StopProjectTimer" & vbCrLf & _
"	Dim CurrentMinute" & vbCrLf & _
"	Dim strProjectNumber : strProjectNumber = Rhino.GetDocumentData(""ProjectInfo"", ""Number"")" & vbCrLf & _
"	If IsNull(strProjectNumber) Then" & vbCrLf & _
"		Call Define_Project_Number()" & vbCrLf & _
"		strProjectNumber = Rhino.GetDocumentData (""ProjectInfo"", ""Number"")" & vbCrLf & _
"	End If" & vbCrLf & _
"	" & vbCrLf & _
"	" & vbCrLf & _
"	Set objFso = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf & _
"	Dim FileLocation : FileLocation = objFso.GetSpecialFolder(2) + ""\TimeTracker.txt""" & vbCrLf & _
"	If Not objFso.FileExists(FileLocation) Then" & vbCrLf & _
"		objFso.CreateTextFile(FileLocation)" & vbCrLf & _
"	End If" & vbCrLf & _
"	Set objFso = Nothing" & vbCrLf & _
"	" & vbCrLf & _
"	CurrentMinute = Minute(now)" & vbCrLf & _
"	If CurrentMinute < 10 Then" & vbCrLf & _
"		CurrentMinute = ""0"" & CurrentMinute" & vbCrLf & _
"	End If" & vbCrLf & _
"	Dim strToWrite : strToWrite = vbCrLf & ""STOP  project #"" & strProjectNumber & "" at "" & FormatDateTime(Now(), vbShortTime) & "" on "" & FormatDateTime(Now(), vbLongDate)" & vbCrLf & _
"	Dim objFSO, objFile, strLine, strHTMLToWrite" & vbCrLf & _
"	Set objFSO = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf & _
"	If (objFSO.FileExists(FileLocation)) Then" & vbCrLf & _
"		Set objFile = objFSO.OpenTextFile(FileLocation, 8, True, -2)" & vbCrLf & _
"		Call objFile.Write(strToWrite)" & vbCrLf & _
"		Call objFile.Close()" & vbCrLf & _
"		" & vbCrLf & _
"		Set objFile = Nothing" & vbCrLf & _
"		Set objFSO = Nothing" & vbCrLf & _
"    " & vbCrLf & _
"		Call Rhino.Print(""Plugin created by Alex Sample with lots of help from Jordan Example"")" & vbCrLf & _
"		Call Rhino.Print(strToWrite)" & vbCrLf & _
"	Else" & vbCrLf & _
"		Call MsgBox(""File not found"")" & vbCrLf & _
"	End If" & vbCrLf & _
"End Sub" & vbCrLf & _
"Sub Define_Project_Number" & vbCrLf & _
"	Dim OldProjectNumber, NewProjectNumber" & vbCrLf & _
"	Dim TextForStringBox" & vbCrLf & _
"	OldProjectNumber = Rhino.GetDocumentData(""ProjectInfo"", ""Number"") " & vbCrLf & _
"	If IsNull(OldProjectNumber) Then" & vbCrLf & _
"		OldProjectNumber = ""Undefined""" & vbCrLf & _
"		TextForStringBox = ""Enter a Project # for this document:""" & vbCrLf & _
"	Else" & vbCrLf & _
"		TextForStringBox = ""Change Project # for this document from "" & OldProjectNumber & "":""" & vbCrLf & _
"	End If" & vbCrLf & _
"	NewProjectNumber = Rhino.StringBox(TextForStringBox, ,""Project Number"")" & vbCrLf & _
"	If Not IsNull(NewProjectNumber) Then" & vbCrLf & _
"		Call Rhino.SetDocumentData(""ProjectInfo"", ""Number"", NewProjectNumber)" & vbCrLf & _
"		Call Rhino.Print(""Project number set to "" & NewProjectNumber & ""."")" & vbCrLf & _
"	Else" & vbCrLf & _
"		Call Rhino.Print(""No data added! Try again!"")" & vbCrLf & _
"	End If" & vbCrLf & _
"End Sub" & vbCrLf & _
")"
' Success is returned once the script has been handed to Rhino, whatever the script does.
RhUtil.RhinoApp().RunScript(MY_SCRIPT, 0)
  Return IRhinoCommand.result.success
  End Function

End Class
