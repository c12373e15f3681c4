''' <summary>
''' Shared module-level constants and flags: two view-option codes, license stage levels, and
''' password and demo switches.
''' </summary>
Module modFriendVariables
    Public Const ViewOpt_Herbst_Month As Int16 = 2000S
    Public Const ViewOpt_Herbst_Day As Int16 = 2001S

    ''' <summary>
    ''' Friend, unlike the Public members here, so only code in this assembly can read or set it.
    ''' </summary>
    Friend Dll_License_Stage As Byte
    Public Const Dll_License_Stage_Free As Byte = 0
    Public Const DLL_License_Stage_Normal As Byte = 1
    Public Const DLL_License_Stage_Advance As Byte = 2

    Private P As String = "٠١٢٣٤٥٦٧٨٩"

    Public Password_Is_True As Boolean = False

    Public Demo As Boolean = False
End Module
