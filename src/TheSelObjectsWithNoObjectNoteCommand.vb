' Registers a Rhino command that selects every normal object lacking an ObjectNote entry in its
' ObjectProperties user data. RunCommand builds a VBScript macro and runs it through RunScript.
' The script clears the selection on the normal objects, reads each one's note, selects those
' whose read returns Null, and prints a message if none matched. SetObjectNote writes the same
' section and entry, so objects it has tagged stay unselected here.
Option Strict Off
Option Explicit On

Imports RMA.Rhino


Public Class TheSelObjectsWithNoObjectNoteCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("6cf4f498-8e08-45e0-ad0f-f9b54e8f5477")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "SelObjectsWithNoObjectNote"
    End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As IRhinoCommand.result
  LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
  Dim ScriptString As String
  ScriptString = "! -_RunScript (" & vbCrLf
  ScriptString = ScriptString & "Option Explicit" & vbCrLf
  ScriptString = ScriptString & "Call Main()" & vbCrLf
  ScriptString = ScriptString & "Sub Main()" & vbCrLf
  ScriptString = ScriptString & vbTab & "Rhino.Print ""Plugin created by Sam Example - www.modelhelpers.example""" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "Dim arrObjects, strToCheck, strObject, Tester" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ' Redraw stays off until the last line of Main, so the selection changes appear in one repaint.
  ScriptString = ScriptString & vbTab & "Rhino.EnableRedraw(vbFalse)" & vbCrLf
  ScriptString = ScriptString & vbTab & "Tester = False" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ' NormalObjects gives a non-array when there are no such objects, and the Else branch reports
  ' that case.
  ScriptString = ScriptString & vbTab & "arrObjects = Rhino.NormalObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & "If IsArray(arrObjects) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ' Unselecting first means the final selection holds only matches, not objects the user had
  ' already picked.
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.UnselectObjects arrObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ' GetObjectData returns Null when the entry is absent, and that Null is the only value treated
  ' as a match.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "strToCheck = Rhino.GetObjectData (strObject, ""ObjectProperties"", ""ObjectNote"")" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "'strName = Rhino.ObjectName (strObject)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "If IsNull(strToCheck) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.SelectObject (strObject)" & vbCrLf
  ' Tester records whether at least one object matched and decides the message printed after the
  ' loop.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Tester = True" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Next" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "If Tester = False Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Rhino.Print ""there are no results""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbCrLf
  ScriptString = ScriptString & vbTab & "Else" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.Print ""there are no results""" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & "Rhino.EnableRedraw(vbtrue)" & vbCrLf
  ScriptString = ScriptString & "End Sub" & vbCrLf
  ScriptString = ScriptString & ")"
  RMA.Rhino.RhUtil.RhinoApp().RunScript(ScriptString, 0)
  Return IRhinoCommand.result.success
End Function

End Class
