'!ScriptName="SetRealMaterial"
Imports System

''' <summary>
''' Rhino command whose RunCommand builds a RhinoScript program as text and hands it to Rhino. The
''' script lets the user tag selected objects with a material name chosen from a settings file kept
''' in the temp folder, and creates that file with default contents the first time.
''' </summary>
Public Class TheSetRealMaterialCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    ''' <summary>
    ''' Fixed identifier Rhino uses to recognise this command across sessions, so it has to stay the
    ''' same once the plug-in is in use.
    ''' </summary>
    Public Overrides Function CommandUUID() As System.Guid
        Return New System.Guid("{b500ef5b-2d8c-482c-b006-4fad920f9355}")
    End Function

    ''' <summary>
    ''' Name the user types at the Rhino command line to start the command.
    ''' </summary>
    Public Overrides Function EnglishCommandName() As String
        Return "SetRealMaterial"
    End Function

    ''' <summary>
    ''' Returns success as soon as the script has been handed to Rhino, so the result does not
    ''' reflect whether the user picked objects, cancelled, or whether the script ran correctly.
    ''' </summary>
    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        ' Called first on every run, before the script text is assembled.
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        '/// section for code
        Dim strScript As String
        ' The leading "!" cancels any running command, and "-_RunScript (" opens a multi-line
        ' script that the ")" appended at the end closes. Inside these VB literals each doubled
        ' quote becomes one quote in the script text.
        strScript = "! -_RunScript (" & vbCrLf

        strScript = strScript & "Option Explicit" & vbCrLf
        strScript = strScript & "'Script written by melsatix jalvelin" & vbCrLf
        strScript = strScript & "'www.soldetec.com" & vbCrLf
        strScript = strScript & "'Script version Monday, September 14, 2009 2:08:25 PM" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "Call Main()" & vbCrLf
        strScript = strScript & "Sub Main()" & vbCrLf
        ' Prints a version banner to the command history on each run.
        strScript = strScript & "	Rhino.Print ""V1.0 - script created by Melsatix Jalvelin - www.soldetec.com""" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        strScript = strScript & "	Dim MaterialOptions, arrObjects, Material, strObject" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "	'check if file exists - if not, create it" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "	Dim DefaultText" & vbCrLf
        ' DefaultText is the full body written to a new settings file: help lines followed by
        ' INI-style sections. Each section entry is a name, an equal sign and a value, which is
        ' the format Rhino.GetSettings reads back later.
        strScript = strScript & "	DefaultText = ""How To Edit The Materials List:"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""To edit the list, just add your materials, Then an equal sign, and the specific gravity of your material."" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""Do Not begin a material name With a number Or other characters - just letters."" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""Do Not put In multiple materials that have the same name, and Do Not put spaces In the material names"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""Leave the EditMaterialsList=EditMaterialsList line intact.  You can re-arrange the order as much as you would like."" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""To add materials for which you do not know the specific gravity, convert them to grams per cubic cm."" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""To convert from whatever units you know, go to google and type in something like:"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & CHR(34) & ""40 pounds per cubic foot in grams per cubic cm"" & CHR(34) & "" ...and google will return the number to enter here."" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""You can also move materials from the MaterialsToHide list to the MaterialsList list and vise-versa,"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""which can keep your options simple and customized for you without getting rid of materials that you might need someday."" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & vbCrLf & ""Here are some websites that list specific gravities of various materials:"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""http://www.plasticsusa.com/specgrav2.html"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""http://www.reade.com/Particle_Briefings/spec_gra.html"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""http://www.tesarta.com/www/resources/library/weights.html"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & vbCrLf & vbCrLf & ""[MaterialsList]"" & _" & vbCrLf
        ' Only the entry names in [MaterialsList] reach the user as choices, and the script never
        ' reads the numbers after the equal signs. Picking "abs", for example, stores "abs" and
        ' not 1.05082887.
        strScript = strScript & "		vbCrLf & ""ppr=0.900100225"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""abs=1.05082887"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""his=1.03740365"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""eva=0.945868033"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""lpe=0.945868033"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""mis=1.03740365"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""nyl=1.11063214"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf & ""pvc=1.28149863"" & _" & vbCrLf
        ' This entry is the marker the script checks for when the user picks a name. Choosing it
        ' opens the file for editing instead of tagging objects.
        strScript = strScript & "		vbCrLf & ""EditMaterialsList=EditMaterialsList""& _" & vbCrLf
        ' The script queries only the [MaterialsList] section, so entries placed here stay in the
        ' file but are never offered as choices.
        strScript = strScript & "		vbCrLf & vbCrLf & vbCrLf & ""[MaterialsToHide]"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf &  ""water=1"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf &  ""Renshape_BM5440=0.55"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf &  ""Renshape_BM70=0.7"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf &  ""Renshape_450=0.65"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf &  ""Renshape_460=0.77"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf &  ""Axson_ProLab_65=0.65"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf &  ""Gold=19.32"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf &  ""Silver=10.5"" & _" & vbCrLf
        strScript = strScript & "		vbCrLf &  ""Platinum=21.45""" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "			" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        ' GetSpecialFolder(2) is the FileSystemObject constant for the temporary folder, so every
        ' run looks for the same file name there.
        strScript = strScript & "	Set objFso = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf
        strScript = strScript & "	Dim FileLocation : FileLocation = objFso.GetSpecialFolder(2) + ""\MaterialSpecificGravityList.ini""" & vbCrLf
        ' The default text is written only when the file is missing. An existing file, including
        ' any user edits, is never overwritten.
        strScript = strScript & "	If Not objFso.FileExists(FileLocation) Then" & vbCrLf
        strScript = strScript & "		objFso.CreateTextFile(FileLocation)" & vbCrLf
        strScript = strScript & "		Set objFso = Nothing" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        strScript = strScript & "		Dim objFSO, objFile" & vbCrLf
        strScript = strScript & "		Set objFSO = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf
        strScript = strScript & "		If (objFSO.FileExists(FileLocation)) Then" & vbCrLf
        ' Mode 8 appends and True allows creation. Because the file was just created empty,
        ' appending leaves it holding exactly DefaultText; -2 uses the system default encoding.
        strScript = strScript & "			Set objFile = objFSO.OpenTextFile(FileLocation, 8, True, -2)" & vbCrLf
        strScript = strScript & "			Call objFile.Write(DefaultText)" & vbCrLf
        strScript = strScript & "			Call objFile.Close()" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        strScript = strScript & "			Set objFile = Nothing" & vbCrLf
        strScript = strScript & "			Set objFSO = Nothing" & vbCrLf
        strScript = strScript & "		End If" & vbCrLf
        strScript = strScript & "	End If" & vbCrLf
        strScript = strScript & "	Set objFso = Nothing" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "	' done --------------------------------" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        ' Returns the entry names of the [MaterialsList] section, which become the clickable
        ' options of the later string prompt.
        strScript = strScript & "	MaterialOptions = Rhino.GetSettings(FileLocation, ""MaterialsList"")" & vbCrLf
        ' The filter 8+16+32+4096 allows surfaces, polysurfaces, meshes and block instances.
        ' Preselected objects are accepted, and the last argument leaves the picks unselected
        ' afterwards.
        strScript = strScript & "	arrObjects = Rhino.GetObjects(""Pick objects"", 8+16+32+4096, False, True, False)" & vbCrLf
        strScript = strScript & "	" & vbCrLf
        ' A cancelled or empty pick returns no array, so the script ends without prompting for a
        ' material.
        strScript = strScript & "	If IsArray(arrObjects) Then" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        ' The user may click one of the listed names or type free text. Typed text is not checked
        ' against the list.
        strScript = strScript & "		Material = Rhino.GetString(""Pick a material "",, MaterialOptions)" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        strScript = strScript & "		If Not IsNull(Material) Then" & vbCrLf
        strScript = strScript & "			" & vbCrLf
        strScript = strScript & "			" & vbCrLf
        strScript = strScript & "			Dim TestForQuote" & vbCrLf
        strScript = strScript & "			" & vbCrLf
        ' A name containing a single quote (Chr 39) skips all further steps, so nothing is tagged
        ' and no message is printed.
        strScript = strScript & "			TestForQuote = InStr(Material,CHR(39))" & vbCrLf
        strScript = strScript & "			" & vbCrLf
        strScript = strScript & "			If TestForQuote = 0 Then" & vbCrLf
        ' An empty answer also falls through without tagging anything.
        strScript = strScript & "				If Material <> """" Then" & vbCrLf
        strScript = strScript & "				" & vbCrLf
        strScript = strScript & "					If Material <> ""EditMaterialsList"" Then" & vbCrLf
        strScript = strScript & "						For Each strObject In arrObjects" & vbCrLf
        ' Writes the chosen name as user data under section "ObjectProperties", entry "Material",
        ' on each picked object. A later run replaces it with the new name.
        strScript = strScript & "							Rhino.SetObjectData strObject, ""ObjectProperties"", ""Material"", Material" & vbCrLf
        strScript = strScript & "						Next" & vbCrLf
        strScript = strScript & "						Rhino.Print (""Object materials have been set to "" & Material & ""."")" & vbCrLf
        strScript = strScript & "					" & vbCrLf
        strScript = strScript & "					Else" & vbCrLf
        ' Asks Rhino's Run command to open the quoted settings file path, then leaves Main so the
        ' picked objects stay untagged.
        strScript = strScript & "						Rhino.Command ""_run "" + CHR(34) + FileLocation + CHR(34), vbfalse" & vbCrLf
        strScript = strScript & "						Exit Sub" & vbCrLf
        strScript = strScript & "					End If" & vbCrLf
        strScript = strScript & "				End If" & vbCrLf
        strScript = strScript & "			Else" & vbCrLf
        strScript = strScript & "				'msgbox ""thinks has quote""" & vbCrLf
        strScript = strScript & "			End If" & vbCrLf
        strScript = strScript & "		End If" & vbCrLf
        strScript = strScript & "		" & vbCrLf
        strScript = strScript & "	End If" & vbCrLf
        strScript = strScript & "End Sub" & vbCrLf

        ' Closes the parenthesis opened by "-_RunScript (" so Rhino runs the whole text as one
        ' script.
        strScript = strScript & ")"
        '/// end code section

        RMA.Rhino.RhUtil.RhinoApp().RunScript(strScript, 0)
        ' Reported as success regardless of what the user did inside the script.
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
