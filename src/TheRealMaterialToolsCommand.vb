' Registers a Rhino command that offers five Real Material actions as command-line options and
' runs the one chosen. RunCommand builds a VBScript macro whose Main is called before its
' definition, which works because VBScript parses the whole script first, and hands it to
' RunScript. Four options forward to other Rhino commands by name. The delete option does its work
' inside the script by removing an object data entry. The command reports success regardless of
' what the user picks.
Option Strict Off
Option Explicit On

Imports RMA.Rhino


Public Class TheRealMaterialToolsCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("fffb6fdc-24d9-42a2-8bed-3a7f791c7879")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "RealMaterialTools"
    End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As IRhinoCommand.result
  LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
  Dim ScriptString As String
  ScriptString = "! -_RunScript (" & vbCrLf
  ScriptString = ScriptString & "Option Explicit" & vbCrLf
  ScriptString = ScriptString & "Call Main()" & vbCrLf
  ScriptString = ScriptString & "Sub Main()" & vbCrLf
  ' arrOptions(4) declares indexes 0 to 4, which is five slots. Each option is a verb followed by
  ' strAdditionalText; for example, Set plus RealMaterial gives SetRealMaterial.
  ScriptString = ScriptString & vbTab & "Dim arrOptions(4), strResult, strAdditionalText" & vbCrLf
  ScriptString = ScriptString & vbTab & "strAdditionalText = ""RealMaterial""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrOptions(0) = ""Set"" & strAdditionalText" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrOptions(1) = ""Match"" & strAdditionalText" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrOptions(2) = ""SelectObjectsWithNo"" & strAdditionalText" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrOptions(3) = ""Delete"" & strAdditionalText" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrOptions(4) = ""Edit"" & strAdditionalText" & vbCrLf
  ' GetString shows the array entries as clickable choices, and the result is matched against the
  ' same entries below. Editing an option's text therefore changes both the prompt and the branch;
  ' Escape returns Null and nothing runs.
  ScriptString = ScriptString & vbTab & "strResult = Rhino.GetString(""Pick a Real Material tool "",,arrOptions)" & vbCrLf
  ScriptString = ScriptString & vbTab & "If Not IsNull(strResult) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Select Case strResult" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case arrOptions(0)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.Command ""SetRealMaterial""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case arrOptions(1)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.Command ""MatchRealMaterial""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case arrOptions(2)" & vbCrLf
  ' The option text (SelectObjectsWithNo...) and the command name (SelObjectsWithNo...) differ, so
  ' the command is spelled out rather than built from the option.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.Command ""SelObjectsWithNoRealMaterial""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case arrOptions(3)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Dim arrObjects, strObject" & vbCrLf
  ' Preselected objects are accepted, and the picks stay selected afterwards.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "arrObjects = Rhino.GetObjects(""Select objects to delete data from"",60,,True,True)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "If IsArray(arrObjects) Then" & vbCrLf
  ' Redraw is off while the loop edits each object and is turned back on after the message.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.EnableRedraw(vbFalse)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
  ' This removes the Material entry in the ObjectProperties section, the same pair that
  ' SelObjectsWithNoRealMaterial tests. Objects cleared here are therefore selected by that
  ' command.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.DeleteObjectData strObject, ""ObjectProperties"", ""Material""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & vbTab & "Next" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.Print ""Real Material data removed from objects.""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.EnableRedraw(vbtrue)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case arrOptions(4)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.Command ""EditCustomMaterials""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.EnableRedraw(vbtrue)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "End Select" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & "End Sub" & vbCrLf
  ScriptString = ScriptString & ")"
  RMA.Rhino.RhUtil.RhinoApp().RunScript(ScriptString, 0)
  ' Success is returned without inspecting the script's outcome or which option was taken.
  Return IRhinoCommand.result.success
End Function

End Class
