' Holds program-wide state that the other modules share as Friend and Public members: settings,
' client identity, relative paths of the data files under GeneralData, and a last-updated date and
' changed flag for several of those files. Nothing here runs on its own except Web_Filename. The
' values are set and read elsewhere, so changing a path constant changes where that data is read
' and written.
Imports System.Data.Common
Imports Zmanim_Info_2013.Zmanim
Imports Zmanim_Info_2013.ModFiles
Imports cls_Check_Client_Status.BackgroundClient
Imports clsIAHAL.clsIahalControler

Module modPublic1

    Friend TestMode As Boolean
    Friend pSettings As cSettings

    Friend cWsGarlevik1 As cWsGarlevik.cWsGarlevik
    Friend Const WebDirname As String = "S-control"
    Public Const Premium_User_Counter As Integer = -999

    Friend Const WebPass As String = "YOUR_WEB_PASSWORD"

    Public Client_ID As String

    Public Const FileName_LastMainUpdate As String = "GeneralData\LastMainUpdate.dat"
    ''' <summary>
    ''' These two are arrays rather than constants, so they stay Nothing until they are sized and
    ''' filled at run time.
    ''' </summary>
    Public FileName_Calendar() As String
    Public Const FileName_DryContact As String = "GeneralData\DryContactFile.dat"
    Public FileName_Groups() As String
    Public Const FileName_Info As String = "GeneralData\Info.txt"
    Public Const FileName_Err As String = "GeneralData\Err.txt"
    Public Const FileName_RelayControllers As String = "GeneralData\RelayControllersFile.dat"
    Public Const FileName_RelaysProperties As String = "GeneralData\RelayPropertiesFile.dat"
    Public Const FileName_RelaysPropertiesNew As String = "GeneralData\RelayPropertiesFileNew.dat"
    Public Const FileName_Packges As String = "GeneralData\Packges.dat"
    Public Const FileName_Rules As String = "GeneralData\RulesFile.txt"

    ''' <summary>
    ''' Joins "S-Control/", the client ID, an underscore and the file name. For example, client "17"
    ''' and "Info.txt" give "S-Control/17_Info.txt". Nothing is checked, so an empty client ID
    ''' yields "S-Control/_Info.txt".
    ''' </summary>
    Friend Function Web_Filename(ByVal client_ID As String, ByVal Filename As String) As String
        Web_Filename = "S-Control/" & client_ID & "_" & Filename
    End Function

    ''' <summary>
    ''' Each tracked data file has a date here and a matching FileChanged flag below. The dates
    ''' start as Date.MinValue and the flags as False until they are assigned.
    ''' </summary>
    Public LastUpdated_Main_Utc As Date
    Public LastUpdated_WEB_UTC As Date
    Public LastUpdated_Calendar As Date
    Public LastUpdated_DryContact As Date
    Public LastUpdated_Groups As Date
    Public LastUpdated_RelayControllers As Date
    Public LastUpdated_RelaysProperties As Date
    Public LastUpdated_Rules As Date


    Public FileChanged_LastMainUpdate As Boolean
    Public FileChanged_Calendar As Boolean
    Public FileChanged_DryContact As Boolean
    Public FileChanged_Groups As Boolean
    Public FileChanged_RelayControllers As Boolean
    Public FileChanged_RelaysProperties As Boolean
    Public FileChanged_Rules As Boolean

    ''' <summary>
    ''' The only members are the byte constants 0 and 1, so the class is used by name and never
    ''' needs an instance.
    ''' </summary>
    Class cLanguage
        Public Const English As Byte = 0
        Public Const Hebrew As Byte = 1
    End Class
    Public LocMsgBoxFrm As Point
    Public DtLocations As DataTable
    Public dvLocations As DataView
    Public OperationCode As String
    Public Const Mode_Alarms As Byte = 1

    Public MainPath As String
    Public MethodName As String

    Public All_BackColor As Color
    Public Sel_Back_Color As Color
    Public sel_Fore_Color As Color
    Public Shabat_Chag_BackColor As Color
    Public Shabat_Chag_ForeColor As Color

    ''' <summary>
    ''' Dim inside a Structure declares public fields. MinutesAddToDynamicZman is kept as a String,
    ''' so any arithmetic on it needs a conversion first.
    ''' </summary>
    Public Structure TimeInfo
        Dim FixedTime As TimeSpan
        Dim FixedOrDynamic As Short
        Dim DynamicZman As Short
        Dim MinutesAddToDynamicZman As String
    End Structure


End Module
