''' <summary>
''' Holds a large set of shared Image objects as public fields. Each is loaded by resource name
''' through Main.RM.GetImage when an Icons instance is constructed, except seven Bm fields that have
''' no initializer. Field initializers run in declaration order at construction, so creating one
''' instance reads every listed resource at once, and Main.RM must already be set before the first
''' New Icons. Many fields come in _A/_H pairs read from separate resources, and some resource names
''' are requested by more than one field. GetIcon converts any of these images into a standalone
''' Icon, and IDisposable is implemented through an overridable Dispose(Boolean).
''' </summary>
Public Class Icons : Implements IDisposable

    ''' <summary>
    ''' Each initializer calls GetImage again for every new Icons instance, so two instances hold
    ''' separately requested images. If Main.RM is Nothing, construction fails on this first field.
    ''' </summary>
    Public Ugol As Image = Main.RM.GetImage("UGOL_A_16x16_256.ICO")
    Public Wait As Image = Main.RM.GetImage("WAIT.ICO")

    Public MnAbout As Image = Main.RM.GetImage("allmedicon.ico")
    Public MnNetwork As Image = Main.RM.GetImage("NETWORK.ICO")
    Public MnClaim As Image = Main.RM.GetImage("CLAIM.ICO")
    Public MnClaims As Image = Main.RM.GetImage("CLAIMS.ICO")
    Public MnHelp As Image = Main.RM.GetImage("MNHELP_A_16x16_256.ICO")
    Public MnTodoList As Image = Main.RM.GetImage("MNTODOLIST.ICO")
    Public MnTodoListAdd As Image = Main.RM.GetImage("MNTODOLISTADD.ICO")
    Public MnExit As Image = Main.RM.GetImage("EXIT.ICO")
    Public MnCode As Image = Main.RM.GetImage("CODETABLE.ICO")
    Public MnRepLabels As Image = Main.RM.GetImage("MNREPLABELS_A_16x16_256.ICO")
    Public MnUsers As Image = Main.RM.GetImage("MNUSERS_A_16x16_256.ICO")
    Public Mn1500Form As Image = Main.RM.GetImage("PAPER.ICO")
    Public MnElectronic As Image = Main.RM.GetImage("ELECTRONIC.ICO")
    Public MnEdit As Image = Main.RM.GetImage("MNEDIT_A_16x16_256.ICO")
    Public MnPrinterSetup As Image = Main.RM.GetImage("PRINTER.ICO")
    Public Reindex As Image = Main.RM.GetImage("REINDEX.ICO")
    Public Archive As Image = Main.RM.GetImage("ARCHIVE.ICO")
    ''' <summary>
    ''' REPORT.ICO is requested by the ten fields from MnReport through MnRepProcedures. Whether
    ''' they end up holding one shared Image object or ten separate ones depends on what GetImage
    ''' returns for a repeated name.
    ''' </summary>
    Public MnReport As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnRepAdj As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnRepAgingPayments As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnRepUsers As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnRepPatientGroups As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnRepTransact As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnRepPayCharges As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnRepClaimsStatus As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnRepPayments As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnRepProcedures As Image = Main.RM.GetImage("REPORT.ICO")
    Public MnPatient As Image = Main.RM.GetImage("MNPATIENT_A_16x16_256.ICO")
    Public MnSysInfo As Image = Main.RM.GetImage("MNSYSINFO_A_16x16_256.ICO")
    Public MnOptions As Image = Main.RM.GetImage("MNOPTIONS_A_16x16_256.ICO")
    Public MnStatements As Image = Main.RM.GetImage("STATEMENTS.ICO")
    Public MnPaysAdj As Image = Main.RM.GetImage("PAYNADJ.ICO")
    Public MnTransactions As Image = Main.RM.GetImage("TRANSACTIONS.ICO")
    Public MnCabbs As Image = Main.RM.GetImage("MNCABBS_A_16x16_256.ICO")
    Public MnSchedules As Image = Main.RM.GetImage("SCHEDULE.ICO")
    Public MnSchedOptions As Image = Main.RM.GetImage("SCHECLOCK.ICO")
    ''' <summary>
    ''' This reads the same resource as MnSchedules, while MnSchedOptions between them uses a
    ''' different one.
    ''' </summary>
    Public MnSchedTimeTable As Image = Main.RM.GetImage("SCHEDULE.ICO")
    Public MnHoliday As Image = Main.RM.GetImage("HOLIDAYS.ICO")
    Public MnBackup As Image = Main.RM.GetImage("BACKUP.ICO")
    Public MnRestore As Image = Main.RM.GetImage("RESTORE.ICO")
    Public MnDocument As Image = Main.RM.GetImage("WORD.ICO")
    Public MnRFA As Image = Main.RM.GetImage("RFA.ICO")
    Public MnPartners As Image = Main.RM.GetImage("PARTNERS.ICO")
    Public MnPatients As Image = Main.RM.GetImage("PATIENTS.ICO")

    Public BtClose_A As Image = Main.RM.GetImage("BTCLOSE_A_16x16_256.ICO")
    Public BtClose_H As Image = Main.RM.GetImage("BTCLOSE_H_16x16_256.ICO")
    ''' <summary>
    ''' There is no _H partner for this image, unlike the Close and Add pairs around it.
    ''' </summary>
    Public BtCoPay_A As Image = Main.RM.GetImage("MELVENIA_COPAY.ICO")
    Public BtAdd_A As Image = Main.RM.GetImage("BTADD_A_16x16_256.ICO")
    Public BtAdd_H As Image = Main.RM.GetImage("BTADD_H_16x16_256.ICO")
    Public BtDelete_A As Image = Main.RM.GetImage("BTDELETE_A_16x16_256.ICO")
    Public BtDelete_H As Image = Main.RM.GetImage("BTDELETE_H_16x16_256.ICO")
    Public BtEdit_A As Image = Main.RM.GetImage("EDIT_A.ICO")
    Public BtEdit_H As Image = Main.RM.GetImage("EDIT_H.ICO")
    Public BtElectronic_A As Image = Main.RM.GetImage("ELECTRONIC_A.ICO")
    Public BtElectronic_H As Image = Main.RM.GetImage("ELECTRONIC_H.ICO")
    Public BtSave_A As Image = Main.RM.GetImage("MELVENIA_SAVE.ICO")
    Public BtSave_H As Image = Main.RM.GetImage("BTSAVE_H_16x16_256.ICO")
    Public BtSetup_A As Image = Main.RM.GetImage("BTSETUP_A.ICO")
    Public BtSetup_H As Image = Main.RM.GetImage("BTSETUP_H.ICO")
    Public BtCancel_A As Image = Main.RM.GetImage("MELVENIA_CANCEL.ICO")
    Public BtCancel_H As Image = Main.RM.GetImage("BTCANCEL_H_16x16_256.ICO")
    Public BtPick_A As Image = Main.RM.GetImage("BTPICK_A_16x16_256.ICO")
    Public BtPick_H As Image = Main.RM.GetImage("BTPICK_H_16x16_256.ICO")
    ''' <summary>
    ''' These three Reind fields have only _A variants, so nothing here supplies a second image for
    ''' them.
    ''' </summary>
    Public BtReind1_A As Image = Main.RM.GetImage("BTREIND1_A_16x16_256.ICO")
    Public BtReind2_A As Image = Main.RM.GetImage("BTREIND2_A_16x16_256.ICO")
    Public BtReind3_A As Image = Main.RM.GetImage("BTREIND3_A_16x16_256.ICO")
    Public BtView_A As Image = Main.RM.GetImage("BTVIEW_A_16x16_256.ICO")
    Public BtView_H As Image = Main.RM.GetImage("BTVIEW_H_16x16_256.ICO")
    Public BtPreview_A As Image = Main.RM.GetImage("BTPREVIEW_A_16x16_256.ICO")
    Public BtPreview_H As Image = Main.RM.GetImage("BTPREVIEW_H_16x16_256.ICO")
    Public BtClearinghouse_A As Image = Main.RM.GetImage("BTCLEARINGHOUSE_16x16_256.ico")
    ''' <summary>
    ''' This is the only pair whose two members differ just by file extension: the _A field reads
    ''' the .ico resource and the _H field reads the .PNG resource of the same base name.
    ''' </summary>
    Public BtClearinghouse_H As Image = Main.RM.GetImage("BTCLEARINGHOUSE_16x16_256.PNG")
    Public BtPrint_A As Image = Main.RM.GetImage("MELVENIA_SUPERBILL.ICO")
    ''' <summary>
    ''' The same resource is also loaded into BtReceipt_H further down, while BtPrint_A and
    ''' BtReceipt_A read different resources.
    ''' </summary>
    Public BtPrint_H As Image = Main.RM.GetImage("BTPRINTER_H.ICO")
    Public BtPageFirst_A As Image = Main.RM.GetImage("BTPAGEFIRST_A_16x16_256.ICO")
    Public BtPageFirst_H As Image = Main.RM.GetImage("BTPAGEFIRST_H_16x16_256.ICO")
    Public BtPagePrev_A As Image = Main.RM.GetImage("BTPAGEPREV_A_16x16_256.ICO")
    Public BtPagePrev_H As Image = Main.RM.GetImage("BTPAGEPREV_H_16x16_256.ICO")
    Public BtPageNext_A As Image = Main.RM.GetImage("BTPAGENEXT_A_16x16_256.ICO")
    Public BtPageNext_H As Image = Main.RM.GetImage("BTPAGENEXT_H_16x16_256.ICO")
    Public BtPageLast_A As Image = Main.RM.GetImage("BTPAGELAST_A_16x16_256.ICO")
    Public BtPageLast_H As Image = Main.RM.GetImage("BTPAGELAST_H_16x16_256.ICO")
    Public BtLogin_A As Image = Main.RM.GetImage("BTLOGIN_A_16x16_256.ICO")
    Public BtLogin_H As Image = Main.RM.GetImage("BTLOGIN_H_16x16_256.ICO")
    Public BtExit_A As Image = Main.RM.GetImage("BTEXIT_A_16x16_256.ICO")
    Public BtExit_H As Image = Main.RM.GetImage("BTEXIT_H_16x16_256.ICO")
    Public BtReProcess_A As Image = Main.RM.GetImage("BTREPROCESS_A_16x16_256.ICO")
    Public BtReProcess_H As Image = Main.RM.GetImage("BTREPROCESS_H_16x16_256.ICO")
    Public BtOpen_A As Image = Main.RM.GetImage("BTOPEN_A_16x16_256.ICO")
    Public BtOpen_H As Image = Main.RM.GetImage("BTOPEN_H_16x16_256.ICO")
    Public BtCopy_A As Image = Main.RM.GetImage("BTCOPY_A_16x16_256.ICO")
    Public BtCopy_H As Image = Main.RM.GetImage("BTCOPY_H_16x16_256.ICO")
    Public BtCheck_A As Image = Main.RM.GetImage("CHECK_A.ICO")
    Public BtCheck_H As Image = Main.RM.GetImage("CHECK_H.ICO")
    Public BtAddClaim_A As Image = Main.RM.GetImage("MELVENIA_ADDCLAIM_A.ICO")
    Public BtAddClaim_H As Image = Main.RM.GetImage("ADDCLAIM_H.ICO")
    Public BtClaims_A As Image = Main.RM.GetImage("MELVENIA_CLAIMS.ICO")
    Public BtClaims_H As Image = Main.RM.GetImage("CLAIMS_H.ICO")
    Public BtClaimsOpened_A As Image = Main.RM.GetImage("BTCLAIMSOPENED_A.ICO")
    Public BtClaimsOpened_H As Image = Main.RM.GetImage("BTCLAIMSOPENED_H.ICO")
    Public BtClaimsClosed_A As Image = Main.RM.GetImage("BTCLAIMSCLOSED_A.ICO")
    Public BtClaimsClosed_H As Image = Main.RM.GetImage("BTCLAIMSCLOSED_H.ICO")
    Public BtPaynAdj_A As Image = Main.RM.GetImage("MELVENIA_PAYNADJ.ICO")
    Public BtPaynAdj_H As Image = Main.RM.GetImage("PAYNADJ_H.ICO")
    Public BtTransact_A As Image = Main.RM.GetImage("MELVENIA_TRANSACTIONS.ICO")
    Public BtTransact_H As Image = Main.RM.GetImage("TRANSACTION_H.ICO")
    Public BtAnesthesia_A As Image = Main.RM.GetImage("BTANEST_A_16x16_256.ICO")
    Public BtAnesthesia_H As Image = Main.RM.GetImage("BTANEST_H_16x16_256.ICO")
    Public BtInUse_A As Image = Main.RM.GetImage("BTINUSE_A.ICO")
    Public BtInUse_H As Image = Main.RM.GetImage("BTINUSE_H.ICO")
    Public BtDial_A As Image = Main.RM.GetImage("BTDIAL_A.ICO")
    Public BtDial_H As Image = Main.RM.GetImage("BTDIAL_H.ICO")
    Public BtSecondary_A As Image = Main.RM.GetImage("BTSECONDARY_A.ICO")
    Public BtSecondary_H As Image = Main.RM.GetImage("BTSECONDARY_H.ICO")
    Public BtBackup_A As Image = Main.RM.GetImage("BTBACKUP_A.ICO")
    Public BtBackup_H As Image = Main.RM.GetImage("BTBACKUP_H.ICO")
    Public BtRestore_A As Image = Main.RM.GetImage("BTRESTORE_A.ICO")
    Public BtRestore_H As Image = Main.RM.GetImage("BTRESTORE_H.ICO")
    ''' <summary>
    ''' This shares MELVENIA_SAVE.ICO with BtSave_A, while its _H partner has a file of its own.
    ''' </summary>
    Public BtSaveAdj_A As Image = Main.RM.GetImage("MELVENIA_SAVE.ICO")
    Public BtSaveAdj_H As Image = Main.RM.GetImage("BTSAVEADJ_H.ICO")
    Public BtLeft_A As Image = Main.RM.GetImage("BTLEFT_A.ICO")
    Public BtLeft_H As Image = Main.RM.GetImage("BTLEFT_H.ICO")
    Public BtRight_A As Image = Main.RM.GetImage("BTRIGHT_A.ICO")
    Public BtRight_H As Image = Main.RM.GetImage("BTRIGHT_H.ICO")
    Public BtEmail_A As Image = Main.RM.GetImage("BTEMAIL_A.ICO")
    Public BtEmail_H As Image = Main.RM.GetImage("BTEMAIL_H.ICO")
    Public BtRefresh_A As Image = Main.RM.GetImage("MELVENIA_REFRESH.ICO")
    Public BtRefresh_H As Image = Main.RM.GetImage("BTREFRESH_H.ICO")
    Public BtNext_A As Image = Main.RM.GetImage("BTNEXT_A.ICO")
    Public BtNext_H As Image = Main.RM.GetImage("BTNEXT_H.ICO")
    Public BtRecurrence_A As Image = Main.RM.GetImage("BTRECURR_A.ICO")
    Public BtRecurrence_H As Image = Main.RM.GetImage("BTRECURR_H.ICO")
    Public BtRepProc_A As Image = Main.RM.GetImage("BTREPPROC_A.ICO")
    Public BtRepProc_H As Image = Main.RM.GetImage("BTREPPROC_H.ICO")
    ''' <summary>
    ''' BtReceipt_A reads BTPRINTER_A.ICO, not the resource used by BtPrint_A. So the two
    ''' printer-style buttons share their _H image but not their _A image.
    ''' </summary>
    Public BtReceipt_A As Image = Main.RM.GetImage("BTPRINTER_A.ICO")
    Public BtReceipt_H As Image = Main.RM.GetImage("BTPRINTER_H.ICO")
    Public BtBatch_A As Image = Main.RM.GetImage("BATCH_A.ICO")
    Public BtBatch_H As Image = Main.RM.GetImage("BATCH_H.ICO")
    ''' <summary>
    ''' From here on several images come from PNG and GIF resources instead of ICO. GetImage is
    ''' expected to return a usable Image for each of these formats under the one Image type.
    ''' </summary>
    Public BtNotes As Image = Main.RM.GetImage("MELVENIA_NOTES.ICO")
    Public BtMDToolBox As Image = Main.RM.GetImage("e-prescribing-16.png")
    Public BtFind_A As Image = Main.RM.GetImage("BTFIND_A_16x16_256.ICO")
    Public BtFind_H As Image = Main.RM.GetImage("BTFIND_H_16x16_256.ICO")
    Public BtAutoComplete_A As Image = Main.RM.GetImage("AUTOC_A.ICO")
    Public BtAutoComplete_H As Image = Main.RM.GetImage("AUTOC_H.ICO")
    Public BtDown_A As Image = Main.RM.GetImage("BTDOWN_A.ICO")
    Public BtDown_H As Image = Main.RM.GetImage("BTDOWN_H.ICO")
    Public BtUp_A As Image = Main.RM.GetImage("BTUP_A.ICO")
    Public BtUp_H As Image = Main.RM.GetImage("BTUP_H.ICO")
    Public BtRefund As Image = Main.RM.GetImage("BTREFUND.ICO")
    Public BtToDoList As Image = Main.RM.GetImage("MELVENIA_TASKS.ICO")
    Public BtStop As Image = Main.RM.GetImage("stop.png")
    Public BtAccept As Image = Main.RM.GetImage("accept.png")
    Public BtAmbulance As Image = Main.RM.GetImage("AMBULANCE.GIF")
    Public MnImport As Image = Main.RM.GetImage("IMPORT.PNG")
    Public MnExport As Image = Main.RM.GetImage("EXPORT.PNG")

    Public BtSmAdd_A As Image = Main.RM.GetImage("BTSMADD_A_16x16_256.ICO")
    Public BtSmAdd_H As Image = Main.RM.GetImage("BTSMADD_H_16x16_256.ICO")
    Public BtSmDelete_A As Image = Main.RM.GetImage("BTSMDELETE_A_16x16_256.ICO")
    Public BtSmDelete_H As Image = Main.RM.GetImage("BTSMDELETE_H_16x16_256.ICO")
    Public BtSmEdit_A As Image = Main.RM.GetImage("BTSMEDIT_A_16x16_256.ICO")
    Public BtSmEdit_H As Image = Main.RM.GetImage("BTSMEDIT_H_16x16_256.ICO")
    ''' <summary>
    ''' In this pair _H is declared before _A. Since initializers run in textual order, this only
    ''' affects the order in which GetImage is called.
    ''' </summary>
    Public BtSmPatient_H As Image = Main.RM.GetImage("BTSMPATIENT_H_16x16_256.ICO")
    Public BtSmPatient_A As Image = Main.RM.GetImage("BTSMPATIENT_A_16x16_256.ICO")
    Public BtSmFind_A As Image = Main.RM.GetImage("BTSMFIND_A_16x16_256.ICO")
    Public BtSmFind_H As Image = Main.RM.GetImage("BTSMFIND_H_16x16_256.ICO")

    ''' <summary>
    ''' These five numbered bitmaps are loaded as separate fields, not as an indexed collection.
    ''' Code that steps through them must name each field.
    ''' </summary>
    Public XpDown0 As Image = Main.RM.GetImage("XPDOWN0.BMP")
    Public XpDown1 As Image = Main.RM.GetImage("XPDOWN1.BMP")
    Public XpDown2 As Image = Main.RM.GetImage("XPDOWN2.BMP")
    Public XpDown3 As Image = Main.RM.GetImage("XPDOWN3.BMP")
    Public XpDown4 As Image = Main.RM.GetImage("XPDOWN4.BMP")

    Public TdHigh1 As Image = Main.RM.GetImage("HIGH1.ICO")
    Public TdHigh2 As Image = Main.RM.GetImage("HIGH2.ICO")
    Public TdDone As Image = Main.RM.GetImage("DONE.ICO")
    Public TdHighDone As Image = Main.RM.GetImage("HIGHDONE.ICO")
    Public TdEmpty As Image = Main.RM.GetImage("EMPTY.ICO")
    ''' <summary>
    ''' TdList reads the same resource as MnTodoList above; TdList2 reads its own.
    ''' </summary>
    Public TdList As Image = Main.RM.GetImage("MNTODOLIST.ICO")
    Public TdList2 As Image = Main.RM.GetImage("MNTODOLIST2.ICO")

    Public TbPatients As Image = Main.RM.GetImage("MELVENIA_TBPATIENTS.PNG")
    Public TbClaims As Image = Main.RM.GetImage("MELVENIA_TBCLAIMS.PNG")
    Public TbPayAdj As Image = Main.RM.GetImage("MELVENIA_TBPAYNADJ.PNG")
    Public TbTransactions As Image = Main.RM.GetImage("MELVENIA_TBTRANSACTIONS.PNG")
    Public Tb1500Form As Image = Main.RM.GetImage("MELVENIA_TBPAPER.PNG")
    Public TbElectronic As Image = Main.RM.GetImage("MELVENIA_TBELECTRONIC.PNG")
    Public TbStatements As Image = Main.RM.GetImage("MELVENIA_TBSTATEMENTS.PNG")
    Public TbSchedules As Image = Main.RM.GetImage("MELVENIA_TBSCHEDULES.PNG")
    Public TbRCM As Image = Main.RM.GetImage("MELVENIA_TBRCM.PNG")
    Public TbDashBoard1 As Image = Main.RM.GetImage("MELVENIA_DASHBOARD1.PNG")
    Public TbDashBoard2 As Image = Main.RM.GetImage("MELVENIA_DASHBOARD2.PNG")

    ''' <summary>
    ''' These seven fields have no initializer and nothing in this class assigns them, so they stay
    ''' Nothing until set from outside. Any reader must set or null-check them first.
    ''' </summary>
    Public Bm1500Form_Page1 As Image
    Public Bm1500Form_Page1Dev As Image
    Public Bm1500Form_Page1N As Image
    Public Bm1500Form_Page1NDev As Image
    Public BmUB04_Page1 As Image
    Public BmUB04_Page1Dev As Image
    Public Bm1500FORM_PAGE_NEW1N As Image

    ''' <summary>
    ''' These two images are read from separate ascending and descending resources.
    ''' </summary>
    Public ImSortASC As Image = Main.RM.GetImage("SORT_ASC_16x16_256.ICO")
    Public ImSortDESC As Image = Main.RM.GetImage("SORT_DESC_16x16_256.ICO")

    ''' <summary>
    ''' These four resources use mixed-case names, unlike most names above. The exact spelling is
    ''' whatever GetImage matches against.
    ''' </summary>
    Public WebRefresh As Image = Main.RM.GetImage("Refresh.png")
    Public WebClose As Image = Main.RM.GetImage("Close.png")
    Public WebNext As Image = Main.RM.GetImage("Next.png")
    Public WebPrevious As Image = Main.RM.GetImage("Previous.png")

    ''' <summary>
    ''' Copies oImage into a new Bitmap first, because GetHicon is a Bitmap method and the parameter
    ''' may be any Image. The temporary bitmap is disposed by the Using block once the icon has been
    ''' cloned. The caller receives an Icon with its own handle and is responsible for disposing it.
    ''' </summary>
    Public Function GetIcon(ByVal oImage As Image) As Icon
        Using bmp = New Bitmap(oImage)
            ' Icon.FromHandle does not take ownership of the handle made by GetHicon, so the
            ' returned Icon is a clone that owns its own handle, and the GetHicon handle is
            ' destroyed here (Mono has no user32 to destroy it with).
            Dim hIcon As IntPtr = bmp.GetHicon()
            Try
                ' Disposing this wrapper does not free hIcon, because FromHandle does not own it.
                ' That is why the handle is still released separately in the Finally block.
                Using tmp = Icon.FromHandle(hIcon)
                    ' Return is evaluated before Finally runs, so the clone exists before the
                    ' original handle is destroyed.
                    Return DirectCast(tmp.Clone(), Icon)
                End Using
            Finally
                ' Type.GetType returns Nothing when the Mono.Runtime type is absent, so
                ' DestroyIcon is only called outside Mono. If GetHicon itself throws, the Try is
                ' never entered and nothing is destroyed.
                If Type.GetType("Mono.Runtime") Is Nothing Then DestroyIcon(hIcon)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Binds the Windows DestroyIcon function. Its Boolean result is ignored by GetIcon.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' Public entry of the standard dispose pattern. It forwards to Dispose(True) so that a
    ''' subclass override sees disposing as True when called here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        'Do not change this code
        Dispose(True)
        ' Tells the garbage collector not to run a finalizer for this object. This only has an
        ' effect if a derived class declares one.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The body is empty, so calling Dispose releases none of the field images by itself. A
    ''' subclass overrides this to add cleanup, where disposing is True when reached through
    ''' Dispose().
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
    End Sub

End Class
