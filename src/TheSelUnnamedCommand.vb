' Registers a Rhino command that selects every normal object that has no object name. RunCommand
' builds a VBScript macro whose Sub is defined and then called on the line after End Sub, and runs
' it through RunScript. The script clears the selection on the normal objects, then selects each
' one whose name reads as Null. It prints different messages for an empty document and for no
' unnamed objects.
Option Strict Off
Option Explicit On

Imports RMA.Rhino


Public Class TheSelUnnamedCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("e139ffb5-758e-46cc-a6ce-45728e93c544")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "SelUnnamed"
    End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As IRhinoCommand.result
  LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
  Dim ScriptString As String
  ScriptString = "! -_RunScript (" & vbCrLf
  ScriptString = ScriptString & "Option Explicit" & vbCrLf
  ScriptString = ScriptString & "Sub SelUnnamed()" & vbCrLf
  ScriptString = ScriptString & vbTab & "Rhino.Print ""Plugin created by Sam Example - www.modelhelpers.example""" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "Dim arrObjects, strName, strObject, Tester" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ' Redraw is disabled during the loop and re-enabled just before End Sub, on both branches.
  ScriptString = ScriptString & vbTab & "Rhino.EnableRedraw(vbFalse)" & vbCrLf
  ScriptString = ScriptString & vbTab & "Tester = False" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrObjects = Rhino.NormalObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & "If IsArray(arrObjects) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ' Unselecting all normal objects first ensures the resulting selection contains only unnamed
  ' objects.
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.UnselectObjects arrObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ' ObjectName returns Null for an object without a name. Any name text, even one the user never
  ' meant to set, keeps the object out of the selection.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "strName = Rhino.ObjectName (strObject)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "If IsNull(strName) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.SelectObject (strObject)" & vbCrLf
  ' Tester becomes True on the first unnamed object and decides whether the message below prints.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Tester = True" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Next" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "If Tester = False Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Rhino.Print ""there are no unnamed surfaces or polysurfaces visible""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbCrLf
  ScriptString = ScriptString & vbTab & "Else" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.Print ""there are no unnamed objects visible""" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & "Rhino.EnableRedraw(vbtrue)" & vbCrLf
  ScriptString = ScriptString & "End Sub" & vbCrLf
  ScriptString = ScriptString & "SelUnnamed" & vbCrLf
  ScriptString = ScriptString & ")"
  RMA.Rhino.RhUtil.RhinoApp().RunScript(ScriptString, 0)
  Return IRhinoCommand.result.success
End Function

End Class
