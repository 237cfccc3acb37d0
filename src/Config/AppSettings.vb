' Keeps the ruler's settings in public module fields and offers helpers to read and write them in
' INI files. ReadIniValue and WriteIniValue each handle one key through the Windows profile API,
' using its ANSI entry points. ParseColorName turns a stored color name into a Color. The fields
' fall into four groups: the current scale's section of Scale_Spec.ini, the form's geometry, the
' Option.ini options, and a Secondary set of those options that the dialog edits. Any code that
' assigns a field changes what every other reader sees.
Imports System.Text

Namespace Config
''' <summary>
''' Holds the ruler's settings as module-level fields shared by the whole program. The values in the
''' fields are used until something assigns them again.
''' </summary>
Module AppSettings
    ''' <summary>
    ''' Both Declares use the ANSI "A" entry points. Strings, including the Japanese section names,
    ''' are converted through the system code page on the way in and out. WritePrivateProfileString
    ''' returns nonzero on success and zero on failure.
    ''' </summary>
    Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' The StringBuilder is the output buffer that the API fills in place. nSize is its capacity in
    ''' characters, including the terminating null.
    ''' </summary>
    Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ' The current scale's section of Scale_Spec.ini, Scale_NO:<ScaleNumber>, key by key.

    Public ScaleNumber As Integer

    ''' <summary>
    ''' Read from the scale's section as text rather than as a number.
    ''' </summary>
    Public ScaleXYKubun As String

    ''' <summary>
    ''' One Integer per side, in the order N, S, W, E. This is the same order as the ShowMemori
    ''' flags and their Secondary copies further down.
    ''' </summary>
    Public ScaleMemoriN As Integer
    Public ScaleMemoriS As Integer
    Public ScaleMemoriW As Integer
    Public ScaleMemoriE As Integer
    Public FormCaption As String
    Public FormBackColorName As String
    Public FormOpacity As Integer
    Public LengthComboInitItem As String
    Public LengthComboValue As String

    ''' <summary>
    ''' The scale factor and the tick lengths are Double while the form's geometry below is Integer.
    ''' Values converted between them lose any fraction.
    ''' </summary>
    Public ScaleFactor As Double
    ''' <summary>
    ''' The margin and tick lengths are Double, so fractional values read from the file are kept
    ''' until they are converted to the Integer geometry.
    ''' </summary>
    Public RightMargin As Double
    Public MemoriLine0Length As Double
    Public MemoriLine1Length As Double

    Public MemoriLine5Length As Double
    Public MemoriLine10Length As Double

    ''' <summary>
    ''' Colors are held as names, not Color values. ParseColorName converts such a name, and any
    ''' name it does not recognise becomes LightCyan.
    ''' </summary>
    Public MemoriLine0Color As String
    Public MemoriLine1Color As String
    Public MemoriLine5Color As String
    Public MemoriLine10Color As String

    Public EmptyText As String = ""


    ' The form's geometry at load and at each calibration.

    Public FormTop As Integer
    Public FormLeft As Integer
    Public FormHeight As Integer
    Public FormWidth As Integer


    ' Option.ini, section PCS分一オプション_Y.

    Public BackgroundColor As Color = Color.LightCyan
    Public BackgroundRed As Integer = 192
    Public BackgroundGreen As Integer = 255
    Public BackgroundBlue As Integer = 255
    ''' <summary>
    ''' 透明度 in percent: 65 gives an Opacity of 0.65.
    ''' </summary>
    Public OpacityPercent As Integer = 65

    Public MemoriLayout As Integer = 12


    ''' <summary>
    ''' With the defaults only the W and E sides are on, and N and S are off.
    ''' </summary>
    Public ShowMemoriN As Boolean = False


    Public ShowMemoriS As Boolean = False


    Public ShowMemoriW As Boolean = True
    Public ShowMemoriE As Boolean = True


    Public RulerLength As Integer = 760
    Public MoveStepSmall As Integer = 1
    Public MoveStepLarge As Integer = 10

    Public AutoFit As Boolean = True

    ' The options dialog's choices, which become the settings above on OK.

    Public SecondaryColor As Color = Color.LightCyan
    Public SecondaryRed As Integer = 192
    Public SecondaryGreen As Integer = 255
    Public SecondaryBlue As Integer = 255
    Public SecondaryOpacityPercent As Integer = 65

    Public SecondaryMemoriLayout As Integer = 12

    Public SecondaryShowMemoriN As Boolean = False

    Public SecondaryShowMemoriS As Boolean = False


    Public SecondaryShowMemoriW As Boolean = True
    Public SecondaryShowMemoriE As Boolean = True

    ''' <summary>
    ''' These start equal to RulerLength, MoveStepSmall and MoveStepLarge but are separate
    ''' fields. Each set is read and changed on its own.
    ''' </summary>
    Public SecondaryRulerLength As Integer = 760
    Public SecondaryMoveStepSmall As Integer = 1
    Public SecondaryMoveStepLarge As Integer = 10


    '設定ファイルに書き込む処理


    Public Function ReadIniValue(ByVal strApplicationName As String, ByVal strKeyName As String, ByVal nSize As String, ByVal strIniFile As String) As String

        ' Declared apart from the buffer so the function returns a String copy of its contents
        ' rather than the StringBuilder itself.
        Dim strData As String = ""
        Dim sb As New StringBuilder(1024)

        ' The third argument fills the API's default-text slot. When the file, section or key is
        ' missing, that argument comes back as the result. The API's return value, the number of
        ' characters copied, is ignored, and the result is whatever the buffer holds. A value
        ' longer than 1023 characters comes back cut to fit the 1024-character buffer.
        GetPrivateProfileString(strApplicationName, strKeyName, nSize, sb, sb.Capacity, strIniFile)
        strData = sb.ToString


        Return strData

    End Function

    ''' <summary>
    ''' Writes one key in the given section and file through the API. A failed call gives -1;
    ''' otherwise the result comes from Err.Number.
    ''' </summary>
    Public Function WriteIniValue(ByVal strApplicationName As String, ByVal strKeyName As String, ByVal strData As String, ByVal strIniFile As String) As Integer

        ' The API reports failure by returning zero, and starting at -1 leaves that value in place
        ' for the failure case.
        Dim nRet As Integer = -1

        ' The API creates the file and section if they do not exist. Passing Nothing as strData
        ' deletes the key, and passing Nothing as strKeyName deletes the whole section. So callers
        ' should pass an actual string when they mean to store a value.
        If WritePrivateProfileString(strApplicationName, strKeyName, strData, strIniFile) <> 0 Then nRet = Err.Number

        Return nRet

    End Function


    ''' <summary>
    ''' Maps a color name, as stored in the settings files, to the matching Color member through a
    ''' Select Case over the named colors. A name that matches no case, including an empty string or
    ''' Nothing, falls through to Case Else. How letter case is compared follows the project's
    ''' Option Compare setting.
    ''' </summary>
    Public Function ParseColorName(ByVal hairo As String) As Color

        '　設定ファイルにある色、Black はいるバグを、ふさいでいる。
        Select Case hairo
            Case "AliceBlue" : Return Color.AliceBlue
            Case "AntiqueWhite" : Return Color.AntiqueWhite
            Case "Aqua" : Return Color.Aqua
            Case "Aquamarine" : Return Color.Aquamarine
            Case "Azure" : Return Color.Azure
            Case "Beige" : Return Color.Beige
            Case "Bisque" : Return Color.Bisque
            Case "Black" : Return Color.Black
            Case "BlanchedAlmond" : Return Color.BlanchedAlmond
            Case "Blue" : Return Color.Blue
            Case "BlueViolet" : Return Color.BlueViolet
            Case "Brown" : Return Color.Brown
            Case "BurlyWood" : Return Color.BurlyWood
            Case "CadetBlue" : Return Color.CadetBlue
            Case "Chartreuse" : Return Color.Chartreuse
            Case "Chocolate" : Return Color.Chocolate
            Case "Coral" : Return Color.Coral
            Case "CornflowerBlue" : Return Color.CornflowerBlue
            Case "Cornsilk" : Return Color.Cornsilk
            Case "Crimson" : Return Color.Crimson
            Case "Cyan" : Return Color.Cyan
            Case "DarkBlue" : Return Color.DarkBlue
            Case "DarkCyan" : Return Color.DarkCyan
            Case "DarkGoldenrod" : Return Color.DarkGoldenrod
            Case "DarkGray" : Return Color.DarkGray
            Case "DarkGreen" : Return Color.DarkGreen
            Case "DarkKhaki" : Return Color.DarkKhaki
            Case "DarkMagenta" : Return Color.DarkMagenta
            Case "DarkOliveGreen" : Return Color.DarkOliveGreen
            Case "DarkOrange" : Return Color.DarkOrange
            Case "DarkOrchid" : Return Color.DarkOrchid
            Case "DarkRed" : Return Color.DarkRed
            Case "DarkSalmon" : Return Color.DarkSalmon
            Case "DarkSeaGreen" : Return Color.DarkSeaGreen
            Case "DarkSlateBlue" : Return Color.DarkSlateBlue
            Case "DarkSlateGray" : Return Color.DarkSlateGray
            Case "DarkTurquoise" : Return Color.DarkTurquoise
            Case "DarkViolet" : Return Color.DarkViolet
            Case "DeepPink" : Return Color.DeepPink
            Case "DeepSkyBlue" : Return Color.DeepSkyBlue
            Case "DimGray" : Return Color.DimGray
            Case "DodgerBlue" : Return Color.DodgerBlue
            Case "Firebrick" : Return Color.Firebrick
            Case "FloralWhite" : Return Color.FloralWhite
            Case "ForestGreen" : Return Color.ForestGreen
            Case "Fuchsia" : Return Color.Fuchsia
            Case "Gainsboro" : Return Color.Gainsboro
            Case "GhostWhite" : Return Color.GhostWhite
            Case "Gold" : Return Color.Gold
            Case "Goldenrod" : Return Color.Goldenrod
            Case "Gray" : Return Color.Gray
            Case "Green" : Return Color.Green
            Case "GreenYellow" : Return Color.GreenYellow
            Case "Honeydew" : Return Color.Honeydew
            Case "HotPink" : Return Color.HotPink
            Case "IndianRed" : Return Color.IndianRed
            Case "Indigo" : Return Color.Indigo
            Case "Ivory" : Return Color.Ivory
            Case "Khaki" : Return Color.Khaki
            Case "Lavender" : Return Color.Lavender
            Case "LavenderBlush" : Return Color.LavenderBlush
            Case "LawnGreen" : Return Color.LawnGreen
            Case "LemonChiffon" : Return Color.LemonChiffon
            Case "LightBlue" : Return Color.LightBlue
            Case "LightCoral" : Return Color.LightCoral
            Case "LightCyan" : Return Color.LightCyan
            Case "LightGoldenrodYellow" : Return Color.LightGoldenrodYellow
            Case "LightGray" : Return Color.LightGray
            Case "LightGreen" : Return Color.LightGreen
            Case "LightPink" : Return Color.LightPink
            Case "LightSalmon" : Return Color.LightSalmon
            Case "LightSeaGreen" : Return Color.LightSeaGreen
            Case "LightSkyBlue" : Return Color.LightSkyBlue
            Case "LightSlateGray" : Return Color.LightSlateGray
            Case "LightSteelBlue" : Return Color.LightSteelBlue
            Case "LightYellow" : Return Color.LightYellow
            Case "Lime" : Return Color.Lime
            Case "LimeGreen" : Return Color.LimeGreen
            Case "Linen" : Return Color.Linen
            Case "Magenta" : Return Color.Magenta
            Case "Maroon" : Return Color.Maroon
            Case "MediumAquamarine" : Return Color.MediumAquamarine
            Case "MediumBlue" : Return Color.MediumBlue
            Case "MediumOrchid" : Return Color.MediumOrchid
            Case "MediumPurple" : Return Color.MediumPurple
            Case "MediumSeaGreen" : Return Color.MediumSeaGreen
            Case "MediumSlateBlue" : Return Color.MediumSlateBlue
            Case "MediumSpringGreen" : Return Color.MediumSpringGreen
            Case "MediumTurquoise" : Return Color.MediumTurquoise
            Case "MediumVioletRed" : Return Color.MediumVioletRed
            Case "MidnightBlue" : Return Color.MidnightBlue
            Case "MintCream" : Return Color.MintCream
            Case "MistyRose" : Return Color.MistyRose
            Case "Moccasin" : Return Color.Moccasin
            Case "NavajoWhite" : Return Color.NavajoWhite
            Case "Navy" : Return Color.Navy
            Case "OldLace" : Return Color.OldLace
            Case "Olive" : Return Color.Olive
            Case "OliveDrab" : Return Color.OliveDrab
            Case "Orange" : Return Color.Orange
            Case "OrangeRed" : Return Color.OrangeRed
            Case "Orchid" : Return Color.Orchid
            Case "PaleGoldenrod" : Return Color.PaleGoldenrod
            Case "PaleGreen" : Return Color.PaleGreen
            Case "PaleTurquoise" : Return Color.PaleTurquoise
            Case "PaleVioletRed" : Return Color.PaleVioletRed
            Case "PapayaWhip" : Return Color.PapayaWhip
            Case "PeachPuff" : Return Color.PeachPuff
            Case "Peru" : Return Color.Peru
            Case "Pink" : Return Color.Pink
            Case "Plum" : Return Color.Plum
            Case "PowderBlue" : Return Color.PowderBlue
            Case "Purple" : Return Color.Purple
            Case "Red" : Return Color.Red
            Case "RosyBrown" : Return Color.RosyBrown
            Case "RoyalBlue" : Return Color.RoyalBlue
            Case "SaddleBrown" : Return Color.SaddleBrown
            Case "Salmon" : Return Color.Salmon
            Case "SandyBrown" : Return Color.SandyBrown
            Case "SeaGreen" : Return Color.SeaGreen
            Case "SeaShell" : Return Color.SeaShell
            Case "Sienna" : Return Color.Sienna
            Case "Silver" : Return Color.Silver
            Case "SkyBlue" : Return Color.SkyBlue
            Case "SlateBlue" : Return Color.SlateBlue
            Case "SlateGray" : Return Color.SlateGray
            Case "Snow" : Return Color.Snow
            Case "SpringGreen" : Return Color.SpringGreen
            Case "SteelBlue" : Return Color.SteelBlue
            Case "Tan" : Return Color.Tan
            Case "Teal" : Return Color.Teal
            Case "Thistle" : Return Color.Thistle
            Case "Tomato" : Return Color.Tomato
            Case "Transparent" : Return Color.Transparent
            Case "Turquoise" : Return Color.Turquoise
            Case "Violet" : Return Color.Violet
            Case "Wheat" : Return Color.Wheat
            Case "White" : Return Color.White
            Case "WhiteSmoke" : Return Color.WhiteSmoke
            Case "Yellow" : Return Color.Yellow
            Case "YellowGreen" : Return Color.YellowGreen
            ' The fallback is LightCyan, the same color that BackgroundColor and SecondaryColor
            ' start with. An unknown or misspelt name therefore gives the default background
            ' instead of raising an error.
            Case Else : Return Color.LightCyan
        End Select

    End Function


End Module
End Namespace
