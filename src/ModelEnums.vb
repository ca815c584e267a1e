''' <summary>
''' Module type codes (cModule.ModType, the type byte of a module header). The PAC modules carry
''' the codes of modPACS (MODID_RSPAC 52, MODID_SPAC 53, MODID_SLIST 72, MODID_RSLIST 73); 189 is
''' the Modelica module tested literally in cFDDraw and cProgram.
''' </summary>
Friend Enum Module_Types
    DiPacModule = 52
    DoPacModule = 53
    AoPacModule = 72
    AiPacModule = 73
    ModelicaModule = 189
    PythonScriptModule = 190
End Enum

''' <summary>
''' Controller types (cUnit.Controller_type). 0 to 4 are the entries XC01 to XC05 of frmIP's list.
''' </summary>
Friend Enum DriveTypes
    BattControl = 0
    BattDist = 1
    LyncsPC = 2
    XC04 = 3
    XC05 = 4
    DT_ServoCan = 7
End Enum

''' <summary>
''' Table argument of modSetup.FillCombo: the serial port tables (TAB_SP).
''' </summary>
Friend Enum eComboFilltype
    COMBO_FILL_VALUES = 1
End Enum

''' <summary>
''' Kind of an FD page (cPage.PageType): 1 is the program page and 2 the block page; ptBlock is a
''' page of modules inside a block.
''' </summary>
Friend Enum ePageType
    ptBlock = 3
End Enum

''' <summary>
''' Switch byte sent with a logged value (cLogValue.InfoBuffer).
''' </summary>
Friend Enum InfoValue
    InfoKeyBoard = 1
    InfoControllerPush = 2
    InfoAutomatic = 3
    InfoServiceMode = 4
    InfoSentFromStation = 5
End Enum

''' <summary>
''' Zero-based data type of a logged value (cLogValue.DType): 0 is a real, read as Single.
''' </summary>
Friend Enum Value
    MCRValue = 0
End Enum

''' <summary>
''' dWire.mDataType codes: 1 real, 2 integer, 3 logical.
''' </summary>
Friend Enum mDataTypes
    mtFloat = 1
    mtInteger = 2
    mtCalc = 3
End Enum
