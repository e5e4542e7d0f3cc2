''' <summary>
''' 室外機の系統（ユニット種別）。ビットの組み合わせで持つ（機種選択ダイアログが And/Or で判定する）。
''' 256 は DIO の室内機（SystemConfigurationWindow が IndoorMaxUnitToServer と比べる）。
''' </summary>
<Flags()>
Public Enum UnitTypes
    None = 0
    ''' <summary>未設定（None と同じ値）</summary>
    Undefined = 0
    Mini_SMMS = 1
    S_MMS = 2
    S_HRM = 4
    No = 8
    SMMS_i = 16
    SHRM_i = 32
    SMMS_e = 64
    Update = 128
    SHRM_e = 512
    SMMS = 1024
    SHRM_a = 2048
    Mini = 4096
    NHM = 8192
    SMMS_e_C = 16384
    PlPr = 32768
    UnitAC = 65536
End Enum
