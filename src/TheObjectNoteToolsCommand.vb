' Adds a Rhino command that acts as a menu for object-note tools. RunCommand builds a RhinoScript
' program as a string and runs it through RunScript. The script offers four options on the command
' line; three start other commands by name, one of them the MatchObjectNote command, and the
' fourth removes the "ObjectNote" entry from picked objects inline. A cancelled prompt does
' nothing.
Imports System

Public Class TheObjectNoteToolsCommand
Inherits RMA.Rhino.MRhinoScriptCommand

Public Overrides Function CommandUUID() As System.Guid
    ' Unique id for this command.
    Return New System.Guid("{7ca9f191-0fa3-4cd3-8cab-b928d5734ade}")
End Function

Public Overrides Function EnglishCommandName() As String
    Return "ObjectNoteTools"
End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
    LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
    Dim script As String
    ' ! cancels any running command; -_RunScript takes the block up to the final ")" line.
    script = "! -_RunScript ("
    script = script & vbCrLf & "Option Explicit"
    script = script & vbCrLf & "'Script written by Sam Sample"
    script = script & vbCrLf & "'Script copyrighted by Sample Studio, llc (www.samplestudio.example)"
    script = script & vbCrLf & "Call Main()"
    script = script & vbCrLf & "Sub Main()"
    script = script & vbCrLf & "	Dim arrOptions(3), strResult, strAdditionalText"
    script = script & vbCrLf & "	strAdditionalText = ""ObjectNote"""
    ' Each option string is "ObjectNote" with a verb in front, and these same strings are matched
    ' by the Select Case below.
    script = script & vbCrLf & "	arrOptions(0) = ""Set"" & strAdditionalText"
    script = script & vbCrLf & "	arrOptions(1) = ""Match"" & strAdditionalText"
    script = script & vbCrLf & "	arrOptions(2) = ""SelectObjectsWithNo"" & strAdditionalText"
    script = script & vbCrLf & "	arrOptions(3) = ""Delete"" & strAdditionalText"
    script = script & vbCrLf & "	'arrOptions(3) = ""Select"" & strAdditionalText"
    ' Passing the array lists the strings as clickable command-line options; the chosen text, or
    ' Null on cancel, comes back.
    script = script & vbCrLf & "	strResult = Rhino.GetString(""Pick a Object Note tool "",,arrOptions)"
    script = script & vbCrLf & "	If Not IsNull(strResult) Then"
    script = script & vbCrLf & "		Select Case strResult"
    script = script & vbCrLf & "			Case arrOptions(0)"
    ' These cases only start the named commands; the script does not check their results.
    script = script & vbCrLf & "				Rhino.Command ""_SetObjectNote"""
    script = script & vbCrLf & "			Case arrOptions(1)"
    script = script & vbCrLf & "				Rhino.Command ""_MatchObjectNote"""
    script = script & vbCrLf & "			Case arrOptions(2)"
    script = script & vbCrLf & "				Rhino.Command ""_SelObjectsWithNoObjectNote"""
    script = script & vbCrLf & "			Case arrOptions(3)"
    script = script & vbCrLf & "			Dim arrObjects, strObject"
    ' Filter 60 is 4+8+16+32, so curves, surfaces, polysurfaces and meshes can be picked, but not
    ' block instances.
    script = script & vbCrLf & "	arrObjects = Rhino.GetObjects(""Select objects to delete data from"",60,,True,True)"
    script = script & vbCrLf & "	If IsArray(arrObjects) Then"
    script = script & vbCrLf & "	Rhino.EnableRedraw(vbFalse)"
    script = script & vbCrLf & "		For Each strObject In arrObjects"
    ' Only the "ObjectNote" entry in "ObjectProperties" is removed; other user data on the object
    ' stays.
    script = script & vbCrLf & "		Rhino.DeleteObjectData strObject, ""ObjectProperties"", ""ObjectNote"""
    script = script & vbCrLf & "		Next"
    script = script & vbCrLf & "        Rhino.Print ""Object Note data removed from objects."""
    script = script & vbCrLf & "	End If"
    ' Redraw is turned on here even when no objects were picked and it was never turned off.
    script = script & vbCrLf & "	Rhino.EnableRedraw(vbtrue)"
    script = script & vbCrLf & "		End Select"
    script = script & vbCrLf & "	End If"
    script = script & vbCrLf & "End Sub"
    script = script & vbCrLf & ")"
    RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
    ' Success is reported whatever option was chosen or whether the prompt was cancelled.
    Return RMA.Rhino.IRhinoCommand.result.success

End Function

End Class
