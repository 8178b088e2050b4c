' Adds a Rhino command that turns two open curves into one closed curve by bridging their ends
' with straight lines. RunCommand writes a RhinoScript program into a string line by line and runs
' it through RunScript. The script lets the user pick curves, then decides by count: two are
' bridged with two lines and joined, one is handed to _CloseCrv, and more than two are refused.
' Any closed curve among the picks cancels the script before anything is added.
Imports System

Public Class TheJoinCurvesByClosestEndsCommand
Inherits RMA.Rhino.MRhinoScriptCommand

Public Overrides Function CommandUUID() As System.Guid
    ' Fixed id identifying this command to Rhino.
    Return New System.Guid("{fb0eb8ab-4171-4c83-a1d4-4241f5ac6687}")
End Function

Public Overrides Function EnglishCommandName() As String
    Return "JoinCurvesByClosestEnds"
End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
    LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
    Dim script As String
    ' ! ends any running command before -_RunScript reads the script block closed by the final ")"
    ' line.
    script = "! -_RunScript ("
    script = script & vbCrLf & "Option Explicit"
    script = script & vbCrLf & "'Script written by Sam Sample"
    script = script & vbCrLf & "'Script copyrighted by Sample Studio, llc"
    script = script & vbCrLf & "'Script version Saturday, February 24, 2007 1:46:02 PM"
    script = script & vbCrLf & "Call Main()"
    script = script & vbCrLf & "Sub Main()"
    script = script & vbCrLf & "	Dim arrPoint1, arrPoint2, arrPoint3, arrPoint4, strObject"
    script = script & vbCrLf & "	Dim D1, D2, D3, NumOfObjects, arrObjects, Line1, Line2"
    script = script & vbCrLf & "				"
    ' Filter 4 limits picks to curves; preselected curves are accepted and the picks are left
    ' selected.
    script = script & vbCrLf & "	arrObjects = Rhino.GetObjects (""Select two curves"",4,,True, True)"
    script = script & vbCrLf & "	If IsArray(arrObjects) Then"
    script = script & vbCrLf & "		"
    script = script & vbCrLf & "		'make sure they are not closed"
    script = script & vbCrLf & "		For Each strObject In arrObjects"
    ' This check runs over all picks before any geometry is made, so a closed curve leaves the
    ' document unchanged.
    script = script & vbCrLf & "			If Rhino.IsCurveClosed(strObject) Then"
    script = script & vbCrLf & "				Call Rhino.Print (""One or more curves selected was closed.  Script cancelled."")"
    script = script & vbCrLf & "				Exit Sub"
    script = script & vbCrLf & "			End If"
    script = script & vbCrLf & "		Next	"
    script = script & vbCrLf & "		"
    ' NumOfObjects holds the last index, not the count: 1 means two curves, 0 means one.
    script = script & vbCrLf & "		NumOfObjects = UBOUND(arrObjects)"
    script = script & vbCrLf & "		If NumOfObjects = 1 Then 'there are two curves"
    ' Redraw is turned off only in the two-curve branch and is turned back on at the end of that
    ' same branch.
    script = script & vbCrLf & "			Rhino.EnableRedraw(vbFalse)"
    script = script & vbCrLf & "			"
    script = script & vbCrLf & "			arrPoint1 = Rhino.CurveEndPoint (arrObjects(0))"
    script = script & vbCrLf & "			arrPoint2 = Rhino.CurveStartPoint (arrObjects(0))"
    script = script & vbCrLf & "			arrPoint3 = Rhino.CurveEndPoint (arrObjects(1))"
    script = script & vbCrLf & "			arrPoint4 = Rhino.CurveStartPoint (arrObjects(1))"
    script = script & vbCrLf & "			"
    script = script & vbCrLf & "			"
    ' Only the end of the first curve is measured against both ends of the second; whichever end
    ' is nearer gets that end, and the start of the first curve takes the other.
    script = script & vbCrLf & "			D1 = Rhino.Distance(arrPoint1, arrPoint3)"
    script = script & vbCrLf & "			D2 = Rhino.Distance (arrPoint1, arrPoint4)"
    script = script & vbCrLf & "			"
    script = script & vbCrLf & "			"
    ' Example: curve A runs from (0,0) to (10,0) and curve B from (10,5) to (0,5); D1 is about
    ' 11.18 and D2 is 5, so the Else branch joins (10,0) to (10,5) and (0,0) to (0,5), giving a
    ' rectangle. Equal distances also take the Else branch.
    script = script & vbCrLf & "			If D1<D2 Then	'D1 is smallest	"
    script = script & vbCrLf & "				Line1 = Rhino.AddLine (arrPoint1, arrPoint3)"
    script = script & vbCrLf & "				Line2 = Rhino.AddLine (arrPoint2, arrPoint4)"
    script = script & vbCrLf & "			Else"
    script = script & vbCrLf & "				Line1 = Rhino.AddLine (arrPoint1, arrPoint4)"
    script = script & vbCrLf & "				Line2 = Rhino.AddLine (arrPoint2, arrPoint3)"
    script = script & vbCrLf & "			End If"
    script = script & vbCrLf & "			"
    script = script & vbCrLf & "			"
    ' Both new lines are left selected, along with the picked curves.
    script = script & vbCrLf & "			Rhino.SelectObject (Line1)"
    script = script & vbCrLf & "			Rhino.SelectObject (Line2)"
    script = script & vbCrLf & "			"
    script = script & vbCrLf & "			"
    ' The two new lines plus both picked curves form a loop. JoinCurves with True deletes the four
    ' inputs, and the first joined curve is the one reported on. A failed join, as when the curves
    ' already touch and a line comes out zero length, returns Null and reports nothing.
    script = script & vbCrLf & "			Dim arrToJoin(3), arrFinalCurve, strFinalCurve"
    script = script & vbCrLf & "			"
    script = script & vbCrLf & "			arrToJoin(0) = Line1"
    script = script & vbCrLf & "			arrToJoin(1) = Line2"
    script = script & vbCrLf & "			arrToJoin(2) = arrObjects(0)"
    script = script & vbCrLf & "			arrToJoin(3) = arrObjects(1)"
    script = script & vbCrLf & "			arrFinalCurve = Rhino.JoinCurves (arrToJoin, vbtrue)"
    script = script & vbCrLf & "			If IsArray(arrFinalCurve) Then"
    ' Only the first curve returned by the join is selected and reported.
    script = script & vbCrLf & "				strFinalCurve = arrFinalCurve(0)"
    script = script & vbCrLf & "				Rhino.SelectObject strFinalCurve"
    script = script & vbCrLf & "				"
    script = script & vbCrLf & "				If Rhino.IsCurve(strFinalCurve) Then"
    ' The printed message reflects only whether the joined result is planar.
    script = script & vbCrLf & "					If Rhino.IsCurvePlanar(strFinalCurve) Then"
    script = script & vbCrLf & "						Rhino.Print ""4 curves joined into one closed planar polycurve."""
    script = script & vbCrLf & "					Else"
    script = script & vbCrLf & "						Rhino.Print ""4 curves joined into one closed NON-PLANAR polycurve."""
    script = script & vbCrLf & "					End If"
    script = script & vbCrLf & "				End If"
    script = script & vbCrLf & "			End If"
    script = script & vbCrLf & "			Rhino.EnableRedraw(vbTrue)"
    script = script & vbCrLf & "		Else"
    ' A single open curve is not bridged here; Rhino's _CloseCrv command closes it instead.
    script = script & vbCrLf & "			If NumOfObjects = 0 Then  'there's only one curve, so close it"
    script = script & vbCrLf & "				Rhino.command ""_CloseCrv"""
    script = script & vbCrLf & "			Else"
    ' Three or more curves get only this message and no geometry is made.
    script = script & vbCrLf & "				Rhino.Print ""too many curves selected"""
    script = script & vbCrLf & "			End If"
    script = script & vbCrLf & "				"
    script = script & vbCrLf & "		End If"
    script = script & vbCrLf & "	End If"
    script = script & vbCrLf & "		"
    script = script & vbCrLf & "End Sub"
    script = script & vbCrLf & ")"
    RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
    ' Success is returned even when the script cancels or makes nothing.
    Return RMA.Rhino.IRhinoCommand.result.success

End Function

End Class
