' Registers a Rhino command that selects every normal object with no Material entry in its
' ObjectProperties user data. RunCommand builds a VBScript macro and runs it through RunScript.
' The script unselects the normal objects, reads each one's Material entry, selects those where it
' is Null, and prints a message when nothing matched. RealMaterialTools' delete option removes
' this same entry, so objects cleared there are picked up here.
Option Strict Off
Option Explicit On

Imports RMA.Rhino


Public Class TheSelObjectsWithNoRealMaterialCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("b0e71331-989c-4a57-9616-91eae31e401f")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "SelObjectsWithNoRealMaterial"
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
  ' Redraw is held off for the whole scan and restored at the end of Main on both branches.
  ScriptString = ScriptString & vbTab & "Rhino.EnableRedraw(vbFalse)" & vbCrLf
  ScriptString = ScriptString & vbTab & "Tester = False" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ' When there are no normal objects, NormalObjects returns something other than an array, and the
  ' Else branch prints the no-results message.
  ScriptString = ScriptString & vbTab & "arrObjects = Rhino.NormalObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & "If IsArray(arrObjects) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ' Clearing the selection first leaves only objects without the entry selected when the loop
  ' ends.
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.UnselectObjects arrObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ' An object whose Material entry exists, with any value, is left unselected; only a Null read
  ' leads to selection.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "strToCheck = Rhino.GetObjectData (strObject, ""ObjectProperties"", ""Material"")" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "'strName = Rhino.ObjectName (strObject)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "If IsNull(strToCheck) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.SelectObject (strObject)" & vbCrLf
  ' Tester turns True on the first match, which suppresses the no-results message after the loop.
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
