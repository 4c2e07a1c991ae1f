Imports System.IO
Imports Xunit

Namespace BackupLibTests

    ''' <summary>
    ''' Backup and restore of SPICS through BackupLib: the globals come from clsBackupLib (in the office
    ''' as frmMain_HQS's own handler sets it, on the ship as frmMain_DALTETEC's), the backup runs through
    ''' dlgBackupRestore's own button handler, the restore through the functions below the dialog (the
    ''' dialog itself restarts the program when it is done).
    ''' Needs sqlite3 (sample databases), Xvfb (the dialog is a form) and, for MySQL mode, MariaDB set
    ''' up by 007_SPICS/db/setup-mariadb.sh.
    ''' </summary>
    <Collection("BackupLib globals")>
    Public Class BackupRestoreTests

        <Fact>
        Public Sub JetBackupThenRestoreBringsBackAChangedRow()
            Using site As New BackupSite(0)
                Directory.CreateDirectory(site.DbPath & "SMPL/SMP1/Image")
                File.WriteAllText(site.DbPath & "SMPL/SMP1/Image/pump.jpg", "jpg")
                Dim zip As String = site.Backup()
                ' The zip name carries the ship code SMP1 and twelve digits before .zip, so the
                ' test matches a pattern and not an exact name.
                Assert.Matches("SPICSC_DALTETEC_SMP1_BACKUP_\d{12}\.zip$", zip)
                Assert.Contains("SPICSC_DB_SMP1.mdb", BackupSite.ZipEntries(zip))
                Assert.Contains("ADMAXC_DB.mdb", BackupSite.ZipEntries(zip))
                Assert.Contains("SMPL/SMP1/Image/pump.jpg", BackupSite.ZipEntries(zip))

                ' These changes are made after the backup, so the restore below must bring back
                ' the backed-up values in both the ship file and the company file.
                site.Sqlite(site.DbPath & "SPICSC_DB_SMP1.mdb", "UPDATE PARTS_Master SET Parts_Name='CHANGED' WHERE PARTS_ID=1;")
                site.Sqlite(site.DbPath & "ADMAXC_DB.mdb", "UPDATE SUPPLIER_Master SET SUPPLIER_NAME='CHANGED';")

                Dim temp As String = site.IniPath & "\Temp"
                ' GetZip unpacks into Temp, and each restore function then takes that folder with
                ' a trailing backslash. Quietly answers every message box so that no call blocks.
                ' The order is unzip, then the company database, then the ship database.
                Assert.True(site.Quietly(Function() BackupLib.GetZip(zip, temp)))
                Assert.True(site.Quietly(Function() BackupLib.restore_ADMAXC_DB_SPICS(temp & "\")))
                ' restore_SPICSC_DB_SPICS is wrapped in a lambda that returns True, so only its
                ' effect on the data and on Messages is checked, not its own result.
                site.Quietly(Function()
                                 BackupLib.restore_SPICSC_DB_SPICS(temp & "\")
                                 Return True
                             End Function)
                ' Messages gathers the boxes from every Backup and Quietly call on this site, so
                ' exactly one box is expected across backup and restore together.
                Assert.Equal({"Database backup has completed."}, site.Messages)

                ' The sample company's original part name is back, which shows that the ship
                ' database was restored from the zip.
                Assert.Equal("Fuel Injection Valve", site.Sqlite(site.DbPath & "SPICSC_DB_SMP1.mdb", "SELECT Parts_Name FROM PARTS_Master WHERE PARTS_ID=1;"))
                Assert.DoesNotContain("CHANGED", site.Sqlite(site.DbPath & "ADMAXC_DB.mdb", "SELECT SUPPLIER_NAME FROM SUPPLIER_Master;"))
            End Using
        End Sub

        <Fact>
        Public Sub MySqlBackupThenRestoreBringsBackAChangedRow()
            Using site As New BackupSite(1)
                Dim zip As String = site.Backup()
                ' In office mode the zip name carries HQS instead of a ship code. The zip must
                ' hold Backup_info.txt and a file named after ship BKT1.
                Assert.Matches("SPICSC_HQS_BACKUP_\d{12}\.zip$", zip)
                Assert.Contains("Backup_info.txt", BackupSite.ZipEntries(zip))
                Assert.Contains("SPICSC_DB_BKT1.mdb", BackupSite.ZipEntries(zip))

                ' Both updates are limited to COMPANY_ID 90, so other data in the shared MariaDB
                ' is left alone.
                site.MariaDb("UPDATE spics_db.PARTS_Master SET Parts_Name='CHANGED' WHERE COMPANY_ID=90 AND SHIP_ID=90 AND Parts_Master_ID=1;")
                site.MariaDb("UPDATE admax_db.SUPPLIER_Master SET SUPPLIER_NAME='CHANGED' WHERE COMPANY_ID=90 AND SUPPLIER_CODE='BKS1';")

                Dim temp As String = site.IniPath & "\Temp"
                Dim restored As Boolean
                ' AndAlso stops at the first False, so restored is True only if the unzip and both
                ' restores succeed. Open runs the chain inside the dialog opened through the
                ' office window's handler.
                site.Open(Sub() restored = BackupLib.GetZip(zip, temp) AndAlso BackupLib.restore_ADMAXC_DB_SPICS(temp & "\") AndAlso BackupLib.restoreMySQL_SPICSC_DB_SPICS(temp & "\"))
                Assert.True(restored)
                Assert.Equal({"Database backup has completed."}, site.Messages)

                Assert.Equal("Fuel Injection Valve", site.MariaDb("SELECT Parts_Name FROM spics_db.PARTS_Master WHERE COMPANY_ID=90 AND SHIP_ID=90 AND Parts_Master_ID=1;"))
                ' GROUP_CONCAT sorts by supplier code and joins with "|". One string therefore
                ' checks both suppliers: the changed name is Harbour Supply again, and the
                ' templates 3 and 0 from TestCompanySql are still there.
                Assert.Equal("BKS1 Harbour Supply 3|BKS2 Ocean Trading 0", site.MariaDb("SELECT GROUP_CONCAT(CONCAT_WS(' ', SUPPLIER_CODE, SUPPLIER_NAME, MAIL_TEMPLATE_ID) ORDER BY SUPPLIER_CODE SEPARATOR '|') FROM admax_db.SUPPLIER_Master WHERE COMPANY_ID=90;"))
            End Using
        End Sub

        ''' <summary>
        ''' After the backup the ship's SHIP_ID moves from 90 to 9090 and its parts are deleted. The
        ''' restored part must then be found under 9090, so backed-up rows land on the ship's
        ''' current id.
        ''' </summary>
        <Fact>
        Public Sub MySqlRestoreBringsBackTheRowsOfAShipWhoseIdChangedSinceTheBackup()
            Using site As New BackupSite(1)
                Dim zip As String = site.Backup()
                ' The ship is registered again under another SHIP_ID; its rows in the backup keep the old one.
                site.MariaDb("UPDATE admax_db.M_SHIP SET SHIP_ID=9090 WHERE COMPANY_ID=90; DELETE FROM spics_db.PARTS_Master WHERE COMPANY_ID=90;")

                Dim temp As String = site.IniPath & "\Temp"
                Dim restored As Boolean
                site.Open(Sub() restored = BackupLib.GetZip(zip, temp) AndAlso BackupLib.restore_ADMAXC_DB_SPICS(temp & "\") AndAlso BackupLib.restoreMySQL_SPICSC_DB_SPICS(temp & "\"))
                Assert.Equal({"Database backup has completed."}, site.Messages)
                Assert.True(restored)

                Assert.Equal("Fuel Injection Valve", site.MariaDb("SELECT Parts_Name FROM spics_db.PARTS_Master WHERE COMPANY_ID=90 AND SHIP_ID=9090 AND Parts_Master_ID=1;"))
            End Using
        End Sub

        ''' <summary>
        ''' When systemNo is 3, the test restores through restore_ADMAXC_DB_PFM with table
        ''' M_PFMIMPEXP. When it is 4, it restores through restore_ADMAXC_DB_ABLOG with table
        ''' M_ABLOGIMP.
        ''' </summary>
        <Theory>
        <InlineData(3, "M_PFMIMPEXP (COMPANY_ID INT, SHIP_CODE TEXT, IMP_DATE DATETIME, IMP_FROM DATETIME, IMP_TO DATETIME, EXP_DATE DATETIME, EXP_FROM DATETIME, EXP_TO DATETIME)")>
        <InlineData(4, "M_ABLOGIMP (COMPANY_ID INT, SHIP_CODE TEXT, LastImpDate DATETIME)")>
        Public Sub JetRestoreOfTheCompanyTablesOfAnotherSystemIsKept(ByVal systemNo As Integer, ByVal importTable As String)
            Using site As New BackupSite(0)
                Dim temp As String = site.IniPath & "\Temp\"
                ' No zip is used here. Temp is filled by hand with a copy of the live company
                ' file, standing where an unpacked backup would be.
                Directory.CreateDirectory(site.IniPath & "/Temp")
                File.Copy(site.DbPath & "ADMAXC_DB.mdb", site.IniPath & "/Temp/ADMAXC_DB.mdb")
                ' The import table is created in both the live file and the copy, so the restore
                ' finds it on both sides.
                For Each db As String In {site.DbPath & "ADMAXC_DB.mdb", site.IniPath & "/Temp/ADMAXC_DB.mdb"}
                    site.Sqlite(db, "CREATE TABLE " & importTable & ";")
                Next

                Dim restored As Boolean
                site.Open(Sub() restored = If(systemNo = 3, BackupLib.restore_ADMAXC_DB_PFM(temp), BackupLib.restore_ADMAXC_DB_ABLOG(temp)))

                Assert.True(restored)
                ' After the restore, SYSTEM_FLAG3 or SYSTEM_FLAG4 of ship SMP1 must read -1, the
                ' value sqlite3 prints for the stored flag.
                Assert.Equal("-1", site.Sqlite(site.DbPath & "ADMAXC_DB.mdb", "SELECT SYSTEM_FLAG" & systemNo & " FROM M_SHIP WHERE SHIP_CODE='SMP1';"))
            End Using
        End Sub

        <Fact>
        Public Sub BackupCopyStopsAtARowThatCannotBeWritten()
            Using site As New BackupSite(0)
                ' The second row has a null SUPPLIER_ID. insertDataMDB must throw on that row
                ' rather than pass over it.
                Dim rows As New DataTable()
                rows.Columns.Add("COMPANY_ID", GetType(Integer)) : rows.Columns.Add("SUPPLIER_ID", GetType(Integer)) : rows.Columns.Add("SUPPLIER_CODE", GetType(String))
                rows.Rows.Add(1, 1, "BKS1") : rows.Rows.Add(1, DBNull.Value, "BKS2")

                Dim thrown As Exception = Nothing
                site.Open(Sub()
                              ' setStrConn with type 0 builds the Jet connection for the company
                              ' file, and the command is bound to that connection before the
                              ' insert.
                              Dim cn As Object = BackupLib.openDatabaseOLEDB(BackupLib.setStrConn(site.DbPath & "ADMAXC_DB.mdb", 0))
                              Dim cmd As Object = Nothing
                              BackupLib.setCommandObjOLEDB(cmd, cn, "")
                              ' Record.Exception catches the throw so that closeDatabaseOLEDB
                              ' still runs and the file is released before Dispose deletes the
                              ' folder.
                              thrown = Record.Exception(Sub() BackupLib.insertDataMDB("SUPPLIER_Master", rows.CreateDataReader(), cmd))
                              BackupLib.closeDatabaseOLEDB(cn)
                          End Sub)

                Assert.NotNull(thrown)
            End Using
        End Sub

        ''' <summary>
        ''' The company code is changed to OTHER only after the backup is made, so the same zip is
        ''' offered to a different company.
        ''' </summary>
        <Fact>
        Public Sub RestoreRefusesTheZipOfAnotherCompany()
            Using site As New BackupSite(1)
                Dim zip As String = site.Backup()
                site.MariaDb("UPDATE spics_db.PARTS_Master SET Parts_Name='CHANGED' WHERE COMPANY_ID=90 AND SHIP_ID=90 AND Parts_Master_ID=1;")

                ' The same zip restored by another company's SPICS is dropped without a change.
                Global.SPICS.glbCompanyCODE = "OTHER"
                site.Restore(zip)

                Assert.Equal("CHANGED", site.MariaDb("SELECT Parts_Name FROM spics_db.PARTS_Master WHERE COMPANY_ID=90 AND SHIP_ID=90 AND Parts_Master_ID=1;"))
                ' GetFiles would throw on a missing folder, so Temp must exist and hold no files
                ' after the refusal.
                Assert.Empty(Directory.GetFiles(site.IniPath & "\Temp"))
            End Using
        End Sub

        <Fact>
        Public Sub RestoreRefusesAFileThatIsNotABackup()
            Using site As New BackupSite(1)
                ' This is a text file given a .zip name. It must produce one box ending in the
                ' decompression failure text and leave the changed row alone.
                File.WriteAllText(site.Root & "/Backup/parts.zip", "Fuel Injection Valve")
                site.MariaDb("UPDATE spics_db.PARTS_Master SET Parts_Name='CHANGED' WHERE COMPANY_ID=90 AND SHIP_ID=90 AND Parts_Master_ID=1;")

                site.Restore(site.Root & "/Backup/parts.zip")

                Assert.EndsWith("Failed in the decompression in the data compressed file.", site.Messages.Single())
                Assert.Equal("CHANGED", site.MariaDb("SELECT Parts_Name FROM spics_db.PARTS_Master WHERE COMPANY_ID=90 AND SHIP_ID=90 AND Parts_Master_ID=1;"))
            End Using
        End Sub

        <Fact>
        Public Sub BackupRefusesAFolderThatDoesNotExist()
            Using site As New BackupSite(0)
                ' The target folder does not exist. Exactly one box must be shown, the folder must
                ' not be created, and Backup returns Nothing because the folder is absent.
                Dim zip As String = site.Backup(site.Root & "/missing")

                Assert.Null(zip)
                Assert.Equal({"Please select the folder correctly the backup ahead."}, site.Messages)
                Assert.False(Directory.Exists(site.Root & "/missing"))
            End Using
        End Sub

    End Class

End Namespace
