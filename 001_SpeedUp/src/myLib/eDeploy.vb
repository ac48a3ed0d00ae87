Namespace myLib
''' <summary>
''' How myCfgCls is started: RunNormal loads the configuration at once; RunFromVault loads it only
''' once the deploy registry value says "RUN" (the first start from Vault only marks "FIRST").
''' </summary>
Public Enum eDeploy
    RunNormal
    RunFromVault
End Enum
End Namespace
