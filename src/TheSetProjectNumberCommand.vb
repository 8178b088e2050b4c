' Registers a Rhino command that reads and updates a project number stored as document-level user
' data under section ProjectInfo, entry Number. RunCommand builds a VBScript macro that is defined
' and then called, and runs it through RunScript. The prompt wording depends on whether a number
' is already stored. Cancelling leaves the stored value unchanged.
Option Strict Off
Option Explicit On

Imports RMA.Rhino


Public Class TheSetProjectNumberCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("d05d6196-2d0d-4596-9e74-1497da918b6d")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "SetProjectNumber"
    End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As IRhinoCommand.result
  LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
  Dim ScriptString As String
  ScriptString = "! -_RunScript (" & vbCrLf
  ScriptString = ScriptString & "Option Explicit" & vbCrLf
  ScriptString = ScriptString & "'Script version Monday, February 26, 2007 4:00:04 AM" & vbCrLf
  ScriptString = ScriptString & "Sub Define_Project_Number" & vbCrLf
  ScriptString = ScriptString & vbTab & "Dim OldProjectNumber, NewProjectNumber, TextForStringBox" & vbCrLf
  ' GetDocumentData returns Null when the entry does not exist yet, which selects the first-time
  ' prompt.
  ScriptString = ScriptString & vbTab & vbTab & "OldProjectNumber = Rhino.GetDocumentData (""ProjectInfo"", ""Number"")" & vbCrLf
  ScriptString = ScriptString & vbTab & "If IsNull(OldProjectNumber) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "OldProjectNumber = ""Undefined""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "TextForStringBox = ""Enter a Project # for this document:""" & vbCrLf
  ScriptString = ScriptString & vbTab & "Else" & vbCrLf
  ' For example, with 1234 stored, the prompt reads Change Project # for this document from 1234:.
  ScriptString = ScriptString & vbTab & vbTab & "TextForStringBox = ""Change Project # for this document from "" + OldProjectNumber + "":""" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ' The box has no default text, so the old number is shown only in the prompt and is not
  ' prefilled.
  ScriptString = ScriptString & vbTab & "NewProjectNumber = Rhino.StringBox(TextForStringBox,,""Project Number"")" & vbCrLf
  ScriptString = ScriptString & vbTab & "If Not IsNull(NewProjectNumber) Then" & vbCrLf
  ' Writing replaces any earlier value, so only the latest number is kept in the document.
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.SetDocumentData ""ProjectInfo"", ""Number"", NewProjectNumber" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Call Rhino.Print (""Project number set to "" + NewProjectNumber + ""."")" & vbCrLf
  ScriptString = ScriptString & vbTab & "Else" & vbCrLf
  ' This branch runs when StringBox is cancelled, and the stored data is left untouched.
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.Print ""No data added! Try again!""" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & "    " & vbCrLf
  ScriptString = ScriptString & "End Sub" & vbCrLf
  ScriptString = ScriptString & "Define_Project_Number" & vbCrLf
  ScriptString = ScriptString & ")"
  RMA.Rhino.RhUtil.RhinoApp().RunScript(ScriptString, 0)
  Return IRhinoCommand.result.success
End Function

End Class
