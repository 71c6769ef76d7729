''' <summary>
''' Help-context numbers that dialogs pass to WizardUtil.ShowHtmlHelp, beside the wizard's (217),
''' the compile dialog's (208) and the edit dialogs' (220 to 225).
''' </summary>
Friend Enum HH_Dialog
    HH_FrmCreateRxnStruct = 226
End Enum
