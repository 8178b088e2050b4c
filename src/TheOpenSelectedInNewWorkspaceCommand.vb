' Registers a Rhino command that copies picked objects into a temporary .3dm file and passes that
' file to Rhino's _run command. RunCommand assembles a VBScript macro string and runs it through
' RunScript. Inside the script the steps must run in order: pick, then export, then run. The
' command reports success whatever the script does.
Option Strict Off
Option Explicit On

Imports RMA.Rhino


Public Class TheOpenSelectedInNewWorkspaceCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("c34f27ae-f7a7-4e15-8807-4f354a2b8895")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "OpenSelectedInNewWorkspace"
    End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As IRhinoCommand.result
  LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
  Dim ScriptString As String
  ScriptString = "! -_RunScript (" & vbCrLf
  ScriptString = ScriptString & "Option Explicit" & vbCrLf
  ' VBScript parses the whole script before running it, so this call can come before the Sub it
  ' names.
  ScriptString = ScriptString & "OpenObjectsInNewWorkspace" & vbCrLf
  ScriptString = ScriptString & "Sub OpenObjectsInNewWorkspace" & vbCrLf
  ScriptString = ScriptString & vbTab & "Dim arrObjects, strFilePath" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ' The last True leaves the picks selected, which _-export needs because it writes the current
  ' selection.
  ScriptString = ScriptString & vbTab & "arrObjects = Rhino.GetObjects(""Pick objects to open in a new workspace"", 0, True, True, True)" & vbCrLf
  ScriptString = ScriptString & vbTab & "If IsArray(arrObjects) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Dim objFSO" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Set objFso = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf
  ' GetSpecialFolder(2) is the Windows temporary folder, and the file name is fixed, so each run
  ' overwrites the previous export.
  ScriptString = ScriptString & vbTab & vbTab & "strFilePath = objFso.GetSpecialFolder(2) + ""\tempfile.3dm""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.Command ""_-export "" & CHR(34) & strFilePath & CHR(34)" & vbCrLf
  ' This runs only after the export line, so the file already exists and holds the new selection.
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.Command ""_run "" & CHR(34) & strFilePath & CHR(34)" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & "End Sub" & vbCrLf
  ScriptString = ScriptString & ")"
  RMA.Rhino.RhUtil.RhinoApp().RunScript(ScriptString, 0)
  Return IRhinoCommand.result.success
End Function

End Class
