' Registers a Rhino command that asks the user for a .3dm file and hands its path to Rhino's _Run
' command. RunCommand builds a RhinoScript (VBScript) macro as one string and passes it to
' RunScript, so all prompting happens inside that script.
Option Strict Off
Option Explicit On

Imports RMA.Rhino


Public Class TheOpen3dmFileInNewWorkspaceCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    ''' <summary>
    ''' Rhino identifies the command by this GUID, so each command class in the project carries its
    ''' own distinct value.
    ''' </summary>
    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("749458a3-0e51-4373-b50c-25c062d6d285")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "Open3dmFileInNewWorkspace"
    End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As IRhinoCommand.result
  LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
  Dim ScriptString As String
  ' The ! cancels any active command, -_ runs the command-line form by its English name, and the
  ' open parenthesis begins a multi-line script that the final ) closes.
  ScriptString = "! -_RunScript (" & vbCrLf
  ScriptString = ScriptString & "Option Explicit" & vbCrLf
  ScriptString = ScriptString & "OpenFileInNewWindow" & vbCrLf
  ScriptString = ScriptString & "Sub OpenFileInNewWindow" & vbCrLf
  ScriptString = ScriptString & vbTab & "Dim strFilename" & vbCrLf
  ScriptString = ScriptString & vbTab & "strFilename = Rhino.OpenFileName(""Open"", ""Rhino 4 Files (*.3DM)|*.3DM||"")" & vbCrLf
  ScriptString = ScriptString & vbTab & "If Not IsNull(strFilename) Then" & vbCrLf
  ' CHR(34) wraps the path in quotes so a name with spaces reaches _Run as one argument; a
  ' cancelled dialog returns Null and skips this.
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.Command ""_Run "" & CHR(34) & strFilename & CHR(34)" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & "End Sub" & vbCrLf
  ScriptString = ScriptString & ")"
  RMA.Rhino.RhUtil.RhinoApp().RunScript(ScriptString, 0)
  ' Success is returned whatever the script did, because RunScript's result is never checked.
  Return IRhinoCommand.result.success
End Function

End Class
