'!ScriptName="SplitWithEdgesAndCurves"
Imports System

''' <summary>
''' Rhino command that runs a short script to split chosen surfaces and polysurfaces using Rhino's
''' Split command with its _crv option.
''' </summary>
Public Class TheSplitWithEdgesAndCurvesCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() As System.Guid
        Return New System.Guid("{eb3e52fe-69f8-4a90-acd7-5a3deecf0ecb}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return "SplitWithEdgesAndCurves"
    End Function

    ''' <summary>
    ''' Always reports success once the script has been handed to Rhino.
    ''' </summary>
    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        '/// section for code
        Dim strScript As String
        strScript = "! -_RunScript (" & vbCrLf

        strScript = strScript & "Option Explicit" & vbCrLf
        strScript = strScript & "'Script written by melsatix jalvelin" & vbCrLf
        strScript = strScript & "'Script copyrighted by soldetec, llc (www.soldetec.com)" & vbCrLf
        strScript = strScript & "'Script version Friday, March 09, 2007 6:29:56 AM" & vbCrLf
        strScript = strScript & "Call Main()" & vbCrLf
        strScript = strScript & "Sub Main()" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "	Dim arrObjects, strObject" & vbCrLf
        ' Filter 8+16 allows surfaces and polysurfaces. The picks are left selected, so the Split
        ' command that follows operates on them.
        strScript = strScript & "	arrObjects = Rhino.GetObjects(""Select objects to split with edges and curves"", 8+16, True, True, True)" & vbCrLf
        strScript = strScript & "	If IsArray(arrObjects) Then" & vbCrLf
        ' Split runs interactively (echo off) on the current selection, and the _crv option is
        ' passed on the command line.
        strScript = strScript & "		Rhino.Command ""_split _crv"", vbfalse" & vbCrLf
        ' Clears the selection once Split returns.
        strScript = strScript & "		Rhino.UnselectAllObjects()" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "	End If" & vbCrLf
        strScript = strScript & "End Sub" & vbCrLf

        ' Closes the "-_RunScript (" block opened on the first script line.
        strScript = strScript & ")"
        '/// end code section

        RMA.Rhino.RhUtil.RhinoApp().RunScript(strScript, 0)
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
