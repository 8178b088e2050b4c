' Registers a Rhino command that lists the .rvb scripts in one of Rhino's search-path folders and
' loads the one the user picks. RunCommand builds a VBScript macro whose Sub is defined first and
' started by the line after End Sub, then runs it through RunScript. Inside the script, the folder
' comes from the search-path list. The folder's files are filtered by the last three characters of
' their names, and the chosen name goes to _-loadscript. The command returns success whether or
' not anything is loaded.
Option Strict Off
Option Explicit On

Imports RMA.Rhino


Public Class ThePickScriptFromFolderCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("c806bd3c-daed-4f04-ac4f-1e85079342c7")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "PickScriptFromFolder"
    End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As IRhinoCommand.result
  LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
  Dim ScriptString As String
  ScriptString = "! -_RunScript (" & vbCrLf
  ScriptString = ScriptString & "Option Explicit" & vbCrLf
  ScriptString = ScriptString & "Sub PickScriptFromFolder" & vbCrLf
  ScriptString = ScriptString & vbTab & "Dim fso, arrFilesToConvert, FileCount, TargetExtension, NoOfFiles, FolderSizeAtStart, strScriptName" & vbCrLf
  ScriptString = ScriptString & vbTab & "Dim Files, File, FilePath, FileExtension, Folder, TargetFolder, FileName, strPathRoot" & vbCrLf
  ScriptString = ScriptString & vbTab & "Dim strResult, intCount, arrPaths, strPath" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "TargetExtension = ""rvb""" & vbCrLf
  ' One search path is used directly, zero prints a hint and exits, and two or more go to a list
  ' box where cancelling (Null) also exits.
  ScriptString = ScriptString & vbTab & "intCount = Rhino.SearchPathCount" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrPaths = Rhino.SearchPathList" & vbCrLf
  ScriptString = ScriptString & vbTab & "If intCount = 1 Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "strPathRoot = arrPaths(0)" & vbCrLf
  ScriptString = ScriptString & vbTab & "ElseIf intCount = 0 Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.Print ""No search paths found - see Options -> Files -> Search Paths.""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Exit Sub" & vbCrLf
  ScriptString = ScriptString & vbTab & "Else 'more than one folder - let user pick" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "strResult = Rhino.ListBox(arrPaths, ""Which folder of scripts would you like to pick from?"")" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "If Not IsNull(strResult) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "strPathRoot = strResult" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Else" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Exit Sub" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "If IsNull(strPathRoot) Then " & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Exit Sub" & vbCrLf
  ScriptString = ScriptString & vbTab & "Else" & vbCrLf
  ' A backslash is appended to the chosen folder before FileSystemObject opens it.
  ScriptString = ScriptString & vbTab & vbTab & "TargetFolder = strPathRoot + ""\""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "FileCount = 0" & vbCrLf
  ' The array starts with one placeholder entry. The first match overwrites index 0 because
  ' FileCount is still 0, so with no matches the list box shows only the placeholder.
  ScriptString = ScriptString & vbTab & vbTab & "ReDim arrFilesToConvert(0)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "arrFilesToConvert(0) = ""empty""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Set fso = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Set Folder = fso.GetFolder(TargetFolder)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Set Files = Folder.Files" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "For Each File In Files" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "FilePath = File.Path" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "FileName = File.Name" & vbCrLf
  ' The comparison uses the last three characters and is case-sensitive: a.rvb matches, while
  ' A.RVB and a.rvbx do not.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "FileExtension = Right(FileName, 3)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "If FileExtension = TargetExtension Then" & vbCrLf
  ' ReDim Preserve keeps earlier names while growing to FileCount+1 slots. For example, with files
  ' a.rvb, b.txt and c.rvb, FileCount goes 0, 1, 2 and the array ends as a.rvb, c.rvb.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "ReDim Preserve arrFilesToConvert(FileCount)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "arrFilesToConvert(FileCount) = FileName" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "FileCount = FileCount + 1" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "Next" & vbCrLf
  ScriptString = ScriptString & "     " & vbCrLf
  ' arrFilesToConvert is always an array here, because of the placeholder set before the loop.
  ScriptString = ScriptString & vbTab & vbTab & "If IsArray(arrFilesToConvert) Then" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "strScriptName = Rhino.ListBox(arrFilesToConvert, ""Pick Script To Run"", ""Script List"")" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "If Not IsNull(strScriptName) Then" & vbCrLf
  ' Only the file name, not the folder path, is passed to _-loadscript. It is quoted with Chr(34)
  ' so names with spaces stay whole, and the leading ! cancels any running command first.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "Rhino.Command ""! _-loadscript "" & Chr(34) & strScriptName & Chr(34)" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & "End Sub" & vbCrLf
  ' This call is what actually starts the script's work, since the Sub above is only a definition.
  ScriptString = ScriptString & "PickScriptFromFolder" & vbCrLf
  ScriptString = ScriptString & ")"
  ' The whole macro is one string, so every embedded quote is doubled in the VB source and every
  ' script line ends with vbCrLf.
  RMA.Rhino.RhUtil.RhinoApp().RunScript(ScriptString, 0)
  Return IRhinoCommand.result.success
End Function

End Class
