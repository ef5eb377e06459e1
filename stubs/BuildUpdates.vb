' Stand-in for the database scripts of each build. In the full program every Build_NNNN_Updates
' and Apply_Build_NNNN_Updates runs that build's database script, and Build_7580_Updates runs the
' re-encryption of build 7580. Those scripts are not part of this code and would outgrow the upgrade
' page many times over, so each one here only logs its completion.

Namespace Passwordstate

    Partial Public Class Upgrade

        Public Shared Sub Build_7580_Updates()
            UpdateUpgradeLogFile("Build 7580 completed successfully.")
        End Sub

    End Class

    Partial Public Class UpgradePre7580

        Public Shared Sub Apply_Build_5100_Updates()
            UpdateUpgradeLogFile("Build 5100 completed successfully.")
        End Sub

        Public Shared Sub Apply_Build_5102_Updates()
            UpdateUpgradeLogFile("Build 5102 completed successfully.")
        End Sub

        Public Shared Sub Apply_Build_5110_Updates()
            UpdateUpgradeLogFile("Build 5110 completed successfully.")
        End Sub

        Public Shared Sub Apply_Build_5115_Updates()
            UpdateUpgradeLogFile("Build 5115 completed successfully.")
        End Sub

        Public Shared Sub Apply_Build_5116_Updates()
            UpdateUpgradeLogFile("Build 5116 completed successfully.")
        End Sub

        Public Shared Sub Apply_Build_5118_Updates()
            UpdateUpgradeLogFile("Build 5118 completed successfully.")
        End Sub

        Public Shared Sub Apply_Build_5137_Updates()
            UpdateUpgradeLogFile("Build 5137 completed successfully.")
        End Sub

        Public Shared Sub Apply_Build_5200_Updates()
            UpdateUpgradeLogFile("Build 5200 completed successfully.")
        End Sub

        Public Shared Sub Apply_Build_5300_Updates()
            UpdateUpgradeLogFile("Build 5300 completed successfully.")
        End Sub

        Public Shared Sub Build_5400_Updates()
            UpdateUpgradeLogFile("Build 5400 completed successfully.")
        End Sub

        Public Shared Sub Build_5401_Updates()
            UpdateUpgradeLogFile("Build 5401 completed successfully.")
        End Sub

        Public Shared Sub Build_5402_Updates()
            UpdateUpgradeLogFile("Build 5402 completed successfully.")
        End Sub

        Public Shared Sub Build_5416_Updates()
            UpdateUpgradeLogFile("Build 5416 completed successfully.")
        End Sub

        Public Shared Sub Build_5426_Updates()
            UpdateUpgradeLogFile("Build 5426 completed successfully.")
        End Sub

        Public Shared Sub Build_5458_Updates()
            UpdateUpgradeLogFile("Build 5458 completed successfully.")
        End Sub

        Public Shared Sub Build_5462_Updates()
            UpdateUpgradeLogFile("Build 5462 completed successfully.")
        End Sub

        Public Shared Sub Build_5500_Updates()
            UpdateUpgradeLogFile("Build 5500 completed successfully.")
        End Sub

        Public Shared Sub Build_5532_Updates()
            UpdateUpgradeLogFile("Build 5532 completed successfully.")
        End Sub

        Public Shared Sub Build_5547_Updates()
            UpdateUpgradeLogFile("Build 5547 completed successfully.")
        End Sub

        Public Shared Sub Build_5556_Updates()
            UpdateUpgradeLogFile("Build 5556 completed successfully.")
        End Sub

        Public Shared Sub Build_5570_Updates()
            UpdateUpgradeLogFile("Build 5570 completed successfully.")
        End Sub

        Public Shared Sub Build_5581_Updates()
            UpdateUpgradeLogFile("Build 5581 completed successfully.")
        End Sub

        Public Shared Sub Build_5595_Updates()
            UpdateUpgradeLogFile("Build 5595 completed successfully.")
        End Sub

        Public Shared Sub Build_5603_Updates()
            UpdateUpgradeLogFile("Build 5603 completed successfully.")
        End Sub

        Public Shared Sub Build_5617_Updates()
            UpdateUpgradeLogFile("Build 5617 completed successfully.")
        End Sub

        Public Shared Sub Build_5623_Updates()
            UpdateUpgradeLogFile("Build 5623 completed successfully.")
        End Sub

        Public Shared Sub Build_6000_Updates()
            UpdateUpgradeLogFile("Build 6000 completed successfully.")
        End Sub

        Public Shared Sub Build_6057_Updates()
            UpdateUpgradeLogFile("Build 6057 completed successfully.")
        End Sub

        Public Shared Sub Build_6080_Updates()
            UpdateUpgradeLogFile("Build 6080 completed successfully.")
        End Sub

        Public Shared Sub Build_6107_Updates()
            UpdateUpgradeLogFile("Build 6107 completed successfully.")
        End Sub

        Public Shared Sub Build_6133_Updates()
            UpdateUpgradeLogFile("Build 6133 completed successfully.")
        End Sub

        Public Shared Sub Build_6148_Updates()
            UpdateUpgradeLogFile("Build 6148 completed successfully.")
        End Sub

        Public Shared Sub Build_6150_Updates()
            UpdateUpgradeLogFile("Build 6150 completed successfully.")
        End Sub

        Public Shared Sub Build_6165_Updates()
            UpdateUpgradeLogFile("Build 6165 completed successfully.")
        End Sub

        Public Shared Sub Build_6215_Updates()
            UpdateUpgradeLogFile("Build 6215 completed successfully.")
        End Sub

        Public Shared Sub Build_6226_Updates()
            UpdateUpgradeLogFile("Build 6226 completed successfully.")
        End Sub

        Public Shared Sub Build_6231_Updates()
            UpdateUpgradeLogFile("Build 6231 completed successfully.")
        End Sub

        Public Shared Sub Build_6242_Updates()
            UpdateUpgradeLogFile("Build 6242 completed successfully.")
        End Sub

        Public Shared Sub Build_6250_Updates()
            UpdateUpgradeLogFile("Build 6250 completed successfully.")
        End Sub

        Public Shared Sub Build_6300_Updates()
            UpdateUpgradeLogFile("Build 6300 completed successfully.")
        End Sub

        Public Shared Sub Build_6308_Updates()
            UpdateUpgradeLogFile("Build 6308 completed successfully.")
        End Sub

        Public Shared Sub Build_6330_Updates()
            UpdateUpgradeLogFile("Build 6330 completed successfully.")
        End Sub

        Public Shared Sub Build_6350_Updates()
            UpdateUpgradeLogFile("Build 6350 completed successfully.")
        End Sub

        Public Shared Sub Build_7000_Updates()
            UpdateUpgradeLogFile("Build 7000 completed successfully.")
        End Sub

        Public Shared Sub Build_7019_Updates()
            UpdateUpgradeLogFile("Build 7019 completed successfully.")
        End Sub

        Public Shared Sub Build_7033_Updates()
            UpdateUpgradeLogFile("Build 7033 completed successfully.")
        End Sub

        Public Shared Sub Build_7059_Updates()
            UpdateUpgradeLogFile("Build 7059 completed successfully.")
        End Sub

        Public Shared Sub Build_7062_Updates()
            UpdateUpgradeLogFile("Build 7062 completed successfully.")
        End Sub

        Public Shared Sub Build_7077_Updates()
            UpdateUpgradeLogFile("Build 7077 completed successfully.")
        End Sub

        Public Shared Sub Build_7086_Updates()
            UpdateUpgradeLogFile("Build 7086 completed successfully.")
        End Sub

        Public Shared Sub Build_7105_Updates()
            UpdateUpgradeLogFile("Build 7105 completed successfully.")
        End Sub

        Public Shared Sub Build_7120_Updates()
            UpdateUpgradeLogFile("Build 7120 completed successfully.")
        End Sub

        Public Shared Sub Build_7123_Updates()
            UpdateUpgradeLogFile("Build 7123 completed successfully.")
        End Sub

        Public Shared Sub Build_7185_Updates()
            UpdateUpgradeLogFile("Build 7185 completed successfully.")
        End Sub

        Public Shared Sub Build_7223_Updates()
            UpdateUpgradeLogFile("Build 7223 completed successfully.")
        End Sub

        Public Shared Sub Build_7243_Updates()
            UpdateUpgradeLogFile("Build 7243 completed successfully.")
        End Sub

        Public Shared Sub Build_7253_Updates()
            UpdateUpgradeLogFile("Build 7253 completed successfully.")
        End Sub

        Public Shared Sub Build_7273_Updates()
            UpdateUpgradeLogFile("Build 7273 completed successfully.")
        End Sub

        Public Shared Sub Build_7301_Updates()
            UpdateUpgradeLogFile("Build 7301 completed successfully.")
        End Sub

        Public Shared Sub Build_7316_Updates()
            UpdateUpgradeLogFile("Build 7316 completed successfully.")
        End Sub

        Public Shared Sub Build_7393_Updates()
            UpdateUpgradeLogFile("Build 7393 completed successfully.")
        End Sub

        Public Shared Sub Build_7422_Updates()
            UpdateUpgradeLogFile("Build 7422 completed successfully.")
        End Sub

        Public Shared Sub Build_7426_Updates()
            UpdateUpgradeLogFile("Build 7426 completed successfully.")
        End Sub

        Public Shared Sub Build_7434_Updates()
            UpdateUpgradeLogFile("Build 7434 completed successfully.")
        End Sub

        Public Shared Sub Build_7476_Updates()
            UpdateUpgradeLogFile("Build 7476 completed successfully.")
        End Sub

        Public Shared Sub Build_7507_Updates()
            UpdateUpgradeLogFile("Build 7507 completed successfully.")
        End Sub

        Public Shared Sub Build_7515_Updates()
            UpdateUpgradeLogFile("Build 7515 completed successfully.")
        End Sub

        Public Shared Sub Build_7531_Updates()
            UpdateUpgradeLogFile("Build 7531 completed successfully.")
        End Sub

        Public Shared Sub Build_7551_Updates()
            UpdateUpgradeLogFile("Build 7551 completed successfully.")
        End Sub

    End Class

End Namespace
