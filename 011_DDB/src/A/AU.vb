' UYGU_BASLAT fills the shared settings object Agent.UYGULAMA before anything else uses it. It
' first calls SON_ACILAN_SEKME, then sets the name, prefix and key strings, a column table and a
' user-type table, empty style arrays, a table number and a MySQL CREATE TABLE template. Last, it
' calls LS_BACKUP_DOSYA_AKTAR_MYSQL with "1". Nested Try blocks send each failure to
' LS_INFOTRANSFERERROR_CLASS. A failure in that final call is logged with the S_DB_HESAP setting,
' and a failure in the setup is logged with a plain prefix. UYGU_BASLAT_BURADA and UYGU_KAPAT have
' empty bodies.
Imports DDB
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Namespace Global.A
Partial Public Module AU
    Sub UYGU_BASLAT()
        Try
            Agent.UYGULAMA.SON_ACILAN_SEKME()
            Agent.UYGULAMA.LS_SOFTNAME = "VALMETEC SYNC"
            Agent.UYGULAMA.PREFİX = "S5"
            Agent.UYGULAMA.PrivetKey = "YOUR_PRIVATE_KEY"
            ' Each row holds three strings: a key, a caption, and "vvvv", which is the same in all
            ' 18 rows. The first key, "CODE", differs from the table column GreenrainCode. The
            ' other 17 keys match column names in LS_APP_TABLE_SQL exactly.
            Agent.UYGULAMA.LS_SOFT = {
                    {"CODE", "Greenrain Code", "vvvv"},
                {"InsurancePlan", "Insurance Plan", "vvvv"},
                {"NewTier", "New Tier", "vvvv"},
                {"PackageName", "Package Name", "vvvv"},
                {"GenericName", "Generic Name", "vvvv"},
                {"Strength", "Strength", "vvvv"},
                {"DosageForm", "Dosage Form", "vvvv"},
                {"PackageSize", "Package Size", "vvvv"},
                {"PackagePricetoPublic", "Package Price to Public", "vvvv"},
                {"PackagePricetoPharmacy", "Package Price to Pharmacy", "vvvv"},
                {"UnitPricetoPublic", "Unit Price to Public", "vvvv"},
                {"UnitPricetoPharmacy", "Unit Price to Pharmacy", "vvvv"},
                {"Status", "Status", "vvvv"},
                {"DeleteEffectiveDate", "Delete Effective Date", "vvvv"},
                {"LastChange", "Last Change", "vvvv"},
                {"AgentName", "Agent Name", "vvvv"},
                {"ManufacturerName", "Manufacturer Name", "vvvv"},
                {"similar_group", "similar group", "vvvv"}
                }

            ' Two rows, each with identical first and second strings.
            Agent.UYGULAMA.LS_USER_TYPE = {
            {"Authorized User", "Authorized User"},
            {"Administrator", "Administrator"}
            }

            ' These three style arrays are set to empty arrays, not left as Nothing.
            Agent.UYGULAMA.CLASS_STYLE = {}

            Agent.UYGULAMA.CLASS_STYLE_HIDE = {}

            Agent.UYGULAMA.CLASS_STYLE_VALIDATE = {}

            ' SİHİRLİ TABLO ZY_MASTER TABLO NO LER
            ' ZY_MASTER TABLO ZY_USER_TABLO TABLO İÇİN DEĞİŞTİRME BURASI ÇOK KRİTİK İŞ
            '*************************************************************
            Agent.UYGULAMA.LS_APP_TABLO = 1
            ' The backticked {0} in the table-name position must be filled with a table name
            ' before running. IF NOT EXISTS makes running it again harmless when the table is
            ' already there. Id is the auto-increment key, 18 text columns follow the column
            ' table, and the bookkeeping columns default to NULL or false.
            Agent.UYGULAMA.LS_APP_TABLE_SQL = "CREATE TABLE IF NOT EXISTS `{0}` (
                            `Id` int(11) NOT NULL auto_increment,
                            `GreenrainCode` text,
                            `InsurancePlan` text,
                            `NewTier` text,
                            `PackageName` text,
                            `GenericName` text,
                            `Strength` text,
                            `DosageForm` text,
                            `PackageSize` text,
                            `PackagePricetoPublic` text,
                            `PackagePricetoPharmacy` text,
                            `UnitPricetoPublic` text,
                            `UnitPricetoPharmacy` text,
                            `Status` text,
                            `DeleteEffectiveDate` text,
                            `LastChange` text,
                            `AgentName` text,
                            `ManufacturerName` text,
                            `similar_group` text,
                            `D_misc1` VARCHAR(100) DEFAULT NULL,
                            `D_misc2` int DEFAULT NULL,
                            `D_misc3` BOOLEAN DEFAULT false,
                            `D_misc4` datetime DEFAULT NULL, 
                            `LastUse` datetime DEFAULT NULL,
                            `UseCount` int DEFAULT NULL,
                            `Counter` int DEFAULT NULL,
                            `LastUsed` datetime DEFAULT NULL,
                             `Deleted` BOOLEAN DEFAULT false,
                             `Deleted_Date` datetime DEFAULT NULL,  
                            PRIMARY KEY  (`Id`)
                              ) ENGINE=InnoDB  DEFAULT CHARSET=utf8 ;"

            ' SİHİRLİ TABLO YAPISI BİTTİ
            '****************************************************
            Try
                ' This call has its own Try, so its exception is logged with the account setting
                ' and "1" rather than reaching the outer handler.
                Agent.UYGULAMA.LS_BACKUP_DOSYA_AKTAR_MYSQL("1")
            Catch ex As Exception

                Agent.UYGULAMA.LS_INFOTRANSFERERROR_CLASS(ex, "UYGU_BASLAT ERROR My.Settings.S_DB_HESAP : " & My.Settings.S_DB_HESAP, "1")

            End Try
        Catch ex As Exception
            ' Catches exceptions from SON_ACILAN_SEKME and the assignments above; settings
            ' assigned before the failing step stay set.
            Agent.UYGULAMA.LS_INFOTRANSFERERROR_CLASS(ex, "UYGU_BASLAT ERROR : ")
        End Try


    End Sub


    ''' <summary>
    ''' An empty body, so calling it has no effect.
    ''' </summary>
    Sub UYGU_BASLAT_BURADA()

    End Sub
    ''' <summary>
    ''' An empty body, so calling it does nothing.
    ''' </summary>
    Sub UYGU_KAPAT()


    End Sub

End Module
End Namespace
