Option Strict Off
Option Explicit On

Imports RMA.Rhino


''' <summary>
''' Starts _CageEdit with a degree-3 cage whose point count per axis the user picks by word.
''' </summary>
Public Class TheQuickCageCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() as System.Guid
      return new System.Guid("64c527c7-cfc2-43d1-9e57-a4dba83a0354")
    End Function

    Public Overrides Function EnglishCommandName() as String
      Return "QuickCage"
    End Function

''' <summary>
''' Builds a RhinoScript Sub as text, wraps it in an inline -_RunScript call and hands the whole
''' string to Rhino, so the word prompt, the optional integer prompt and the cage command all run
''' inside that script rather than in this .NET method.
''' </summary>
Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As IRhinoCommand.result
  ' Called first, before any script text is built or run.
  LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
  Dim ScriptString As String
  ' The leading "!" cancels any running command, "-" runs RunScript without its dialog and "_"
  ' uses the English name; the open parenthesis begins inline script text that the ")" appended
  ' last closes.
  ScriptString = "! -_RunScript (" & vbCrLf
  ' With Option Explicit the script needs every variable declared, so the Dim lines must name
  ' arrItems, NumOfPoints, strCommandText and NumToExe.
  ScriptString = ScriptString & "Option Explicit" & vbCrLf
  ' Main is called before its definition, which VBScript allows because Sub definitions are read
  ' before the code runs.
  ScriptString = ScriptString & "Call Main()" & vbCrLf
  ' Wrapping the logic in a Sub lets the custom branch leave early with Exit Sub.
  ScriptString = ScriptString & "Sub Main()" & vbCrLf
  ' arrItems(16) holds 17 entries, indexes 0 to 16, one for each string assigned below.
  ScriptString = ScriptString & vbTab & "Dim X, arrItems(16), NumOfPoints" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ' GetString returns the chosen entry's text, so each word here must match a Case label below
  ' exactly, letter for letter.
  ScriptString = ScriptString & vbTab & "arrItems(0)=""one""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(1)=""two""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(2)=""three""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(3)=""four""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(4)=""five""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(5)=""six""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(6)=""seven""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(7)=""eight""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(8)=""nine""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(9)=""ten""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(10)=""eleven""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(11)=""twelve""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(12)=""thirteen""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(13)=""fourteen""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(14)=""fifteen""" & vbCrLf
  ScriptString = ScriptString & vbTab & "arrItems(15)=""sixteen""" & vbCrLf
  ' The last entry has no fixed count, and choosing it leads to a second prompt for an integer.
  ScriptString = ScriptString & vbTab & "arrItems(16)=""custom""" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ' "four" is the default. GetString offers arrItems as clickable options and returns the chosen
  ' text, or Null on cancel.
  ScriptString = ScriptString & vbTab & "NumOfPoints = Rhino.GetString(""Select number of edit points"", ""four"", arrItems)" & vbCrLf
  ' A cancel at the word prompt jumps straight to End If, so no cage command is sent.
  ScriptString = ScriptString & vbTab & "If Not IsNull(NumOfPoints) Then" & vbCrLf
  ' Declared inside the If so Option Explicit accepts the two names only on the path that uses
  ' them.
  ScriptString = ScriptString & vbTab & vbTab & "Dim strCommandText, NumToExe" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ' Each word maps to the count used on all three axes, and "custom" asks for that count.
  ScriptString = ScriptString & vbTab & vbTab & "Select Case NumOfPoints" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""one""" & vbCrLf
  ' The word's position in arrItems is one less than its count, so index 0 "one" gives 1 and index
  ' 15 "sixteen" gives 16.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 1" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""two""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 2" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case""three""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 3" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""four""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 4" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""five""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 5" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""six""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 6" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""seven""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 7" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""eight""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 8" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""nine""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 9" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""ten""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 10" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""eleven""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 11" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""twelve""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 12" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""thirteen""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 13" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""fourteen""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 14" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""fifteen""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 15" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""sixteen""" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = 16" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & vbTab & "Case ""custom""" & vbCrLf
  ' The default of 4 matches the word prompt's default "four", so pressing Enter at either prompt
  ' gives the same 4 × 4 × 4 cage.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "NumToExe = Rhino.GetInteger(""Number of edit points"", 4)" & vbCrLf
  ' Cancelling the integer prompt leaves Main before strCommandText is built, so nothing runs; the
  ' fixed words never reach this check.
  ScriptString = ScriptString & vbTab & vbTab & vbTab & vbTab & "If IsNull(NumToExe) Then Exit Sub" & vbCrLf
  ' After this point NumToExe holds the one count that the command text uses for all three axes.
  ScriptString = ScriptString & vbTab & vbTab & "End Select" & vbCrLf
  ScriptString = ScriptString & vbTab & vbTab & "" & vbCrLf
  ' The same count goes to X, Y and Z, so "four" builds a cage of 4 × 4 × 4 = 64 control points.
  ' "pause" hands control to the user for the object pick, and the two "enter"s accept the prompts
  ' that follow.
  ScriptString = ScriptString & vbTab & vbTab & "strCommandText = ""! _CageEdit pause B World XDegree=3 YDegree=3 ZDegree=3 XPointCount="" & NumToExe & "" YPointCount="" & NumToExe & "" ZPointCount="" & NumToExe & "" enter enter""" & vbTab & vbCrLf
  ScriptString = ScriptString & " " & vbCrLf
  ' The whole option string is sent as one macro, so the degrees and counts are fixed before the
  ' user sees the command.
  ScriptString = ScriptString & vbTab & vbTab & "Rhino.Command strCommandText" & vbTab & vbCrLf
  ' Closes the Null check from the word prompt; a cancel lands here with nothing done.
  ScriptString = ScriptString & vbTab & "End If" & vbCrLf
  ScriptString = ScriptString & vbTab & "" & vbCrLf
  ScriptString = ScriptString & "End Sub" & vbCrLf
  ' This parenthesis closes the inline script, so no text may follow it inside the same RunScript
  ' string.
  ScriptString = ScriptString & ")"
  ' The assembled text runs as one macro, and the prompts and CageEdit happen during this call.
  RMA.Rhino.RhUtil.RhinoApp().RunScript(ScriptString, 0)
  ' Success is returned whatever the user chose, including a cancel at either prompt, because the
  ' script's outcome is not read back.
  Return IRhinoCommand.result.success
End Function

End Class
