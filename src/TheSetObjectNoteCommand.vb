' Registers a Rhino command that writes one note string into the ObjectProperties/ObjectNote user
' data of every picked object. RunCommand builds a VBScript macro and runs it through RunScript.
' When exactly one object is picked, its existing note prefills the input box. With several
' objects the box starts empty, and the same text overwrites each object's note.
' SelObjectsWithNoObjectNote reads this same section and entry.
Option Strict Off
Option Explicit On

Imports RMA.Rhino


Public Class TheSetObjectNoteCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("83f06b25-a6f9-42fe-8cdc-dd4908dd6640")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "SetObjectNote"
    End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As IRhinoCommand.result
  LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
  Dim ScriptString As String
  ScriptString = "! -_RunScript (" & vbCrLf
  ScriptString = ScriptString & "Option Explicit" & vbCrLf
  ScriptString = ScriptString & vbTab & vbCrLf
  ScriptString = ScriptString & "Call Main()" & vbCrLf
  ScriptString = ScriptString & "Sub Main()" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbCrLf
  ScriptString = ScriptString & vbTab & "Dim arrObjects, Note, strObject, OldNote" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ' The filter is a sum of object-type flags. False means groups are not picked as a unit, True
  ' accepts preselected objects, and the final False leaves the picks unselected.
  ScriptString = ScriptString & vbTab & "arrObjects = Rhino.GetObjects(""Pick objects"", 8+16+32+4096, False, True, False)" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "If IsArray(arrObjects) Then" & vbCrLf
  ' UBound = 0 means a one-element array, the only case where an existing note is offered for
  ' editing.
  ScriptString = ScriptString & vbTab & vbTab & "If Ubound(arrObjects) = 0 Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "strObject=arrObjects(0)" & vbCrLf
  ' GetObjectData returns Null when the object has no note, which sends it to the empty-box
  ' branch.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "OldNote = Rhino.GetObjectData(strObject, ""ObjectProperties"", ""ObjectNote"")" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "If Not IsNull(OldNote) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Note = Rhino.StringBox(""New object note"",OldNote,""Object Note"" )" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Else" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Note = Rhino.StringBox(""New object note"",,""Object Note"") " & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Else" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Note = Rhino.StringBox(""New object note"",,""Object Note"" )" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "End If" & vbCrLf
  ' A cancelled StringBox returns Null, which skips writing entirely, so existing notes stay as
  ' they were.
  ScriptString = ScriptString & vbTab & vbTab & "If Not IsNull(Note) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
  ' Every picked object receives the same Note value, replacing whatever note it had.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.SetObjectData strObject, ""ObjectProperties"", ""ObjectNote"", Note" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Next" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Rhino.Print (""Object notes have been set to "" & Note & ""."")" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & "End Sub" & vbCrLf
  ScriptString = ScriptString & ")"
  RMA.Rhino.RhUtil.RhinoApp().RunScript(ScriptString, 0)
  Return IRhinoCommand.result.success
End Function

End Class
