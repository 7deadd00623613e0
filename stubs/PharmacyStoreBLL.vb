' Stand-in for the maker's framework (the real one is not available): the pharmacy store business class,
' with only the members the GRN page calls, working on the data store (stubs/schema.sql).
Namespace Cylaza.Mediware.CAS.Domain

    Public Class PharmacyStoreBLL

#Region "Look-ups"

        Public Function GetSupplier(ByVal storeCounter As String, ByVal filter As String, ByVal p3 As String) As DataTable
            Return DataStore.Query("SELECT SUC_NAME, SU_CODE, SUC_IGST, SUC_GSTIN FROM SUPPLIER WHERE SUC_NAME LIKE @f ESCAPE '\' ORDER BY SUC_NAME",
                                   "@f", Contains(filter))
        End Function

        Public Function GetManufacturer(ByVal filter As String) As DataTable
            Return DataStore.Query("SELECT MFC_DESC, MF_CODE FROM MANUFACTURER WHERE MFC_DESC LIKE @f ESCAPE '\' ORDER BY MFC_DESC",
                                   "@f", Contains(filter))
        End Function

        ''' <summary>Taxes whose name or alias holds the filter ("" gives all).</summary>
        Public Function GetTaxes(ByVal filter As String) As DataTable
            Return DataStore.Query("SELECT TX_CODE, TXC_DESC, TXC_ALIAS, TXN_PURPER, TXN_SALPER, TXN_MRPPER, TXC_FREEQTYTAX FROM TAX " &
                                   "WHERE TXC_DESC LIKE @f ESCAPE '\' OR TXC_ALIAS LIKE @f ESCAPE '\' ORDER BY TXN_PURPER, TXC_DESC", "@f", Contains(filter))
        End Function

        ''' <summary>Other charges: kind "A" the item-wise ones, any other kind the common ones (with TYPENAME).</summary>
        Public Function GetCharges(ByVal filter As String, ByVal kind As String) As DataTable
            Return DataStore.Query("SELECT CH_CODE, CHC_DESC, CHC_ALIAS, EXCLUDESTOCKVAL, CHC_TYPE AS TYPECODE, " &
                                   "CAST(CASE CHC_TYPE WHEN 'A' THEN 'ADD' ELSE 'DEDUCT' END AS TEXT) AS TYPENAME FROM CHARGES " &
                                   "WHERE CHC_LEVEL = @level AND (CHC_DESC LIKE @f ESCAPE '\' OR CHC_ALIAS LIKE @f ESCAPE '\') ORDER BY CHC_DESC",
                                   "@level", If(Trim(kind) = "A", "I", "C"), "@f", Contains(filter))
        End Function

        ''' <summary>Stores of the hospital matching the page's where-fragment (it names PSC_DESC and PSTPARAM.ST_CODE).</summary>
        Public Function GetStore(ByVal mhCode As String, ByVal p2 As String, ByVal whereSql As String, ByVal p4 As String) As DataTable
            Return DataStore.Query("SELECT PSC_DESC, ST_CODE FROM PSTPARAM WHERE ST_MHCODE = @mh AND (" & whereSql & ") ORDER BY PSC_DESC",
                                   "@mh", Trim(mhCode))
        End Function

        ''' <summary>Items by name ("Name"), alias ("Code") or item code ("ItCode"), with the quantity on hand in the
        ''' store; activeOnly leaves out inactive items. An exact alias comes first.</summary>
        Public Function GetItemisedDetailsForGRN(ByVal storeCounter As String, ByVal filter As String, ByVal searchBy As String,
                                                 ByVal activeOnly As Boolean, ByVal supplierCode As String) As DataTable
            Return DataStore.Query(
                "SELECT i.IT_CODE, i.ITC_DESC, i.ITC_ALIAS, i.UNC_ALIAS, i.MCC_ALIAS, i.MCC_BATCHRQD, " &
                "CAST((SELECT COALESCE(SUM(s.STN_BAL), 0) FROM STOCK s WHERE s.IT_CODE = i.IT_CODE AND s.ST_CODE = @st) AS DOUBLE) AS ITN_QOH, " &
                "i.ITN_LPRATE, i.ITN_MRP, i.ITN_ORIGINALMRP, i.ITC_MARGINREQUIRED, i.ITN_MARGIN, i.RANGEMARGIN, " &
                "i.ITC_PURTYPE, i.ITC_FRETYPE, i.ITC_MRPTYPE, i.ITN_STRIP, i.ITN_PACK, i.TX_CODE, i.ITN_CGSTPER, i.ITN_SGSTPER, " &
                "i.MCN_CESSPER, i.ITC_HSNCODE, i.ITC_MRPLESS_STOCKVAL FROM ITEM i " &
                "WHERE CASE @by WHEN 'Name' THEN i.ITC_DESC LIKE @f ESCAPE '\' WHEN 'Code' THEN i.ITC_ALIAS LIKE @f ESCAPE '\' " &
                "ELSE i.IT_CODE = @key END AND (@active = 0 OR i.ITC_ACTIVE = 'Y') " &
                "ORDER BY CASE WHEN UPPER(i.ITC_ALIAS) = UPPER(@key) THEN 0 ELSE 1 END, i.ITC_DESC LIMIT 50",
                "@st", Trim(storeCounter), "@by", Trim(searchBy), "@f", Contains(filter), "@key", Trim(filter), "@active", activeOnly)
        End Function

        Public Function GetPackStripQty(ByVal itemCode As String) As DataTable
            Return DataStore.Query("SELECT ITN_PACK AS itn_pack, ITN_STRIP AS itn_strip FROM ITEM WHERE IT_CODE = @it", "@it", Trim(itemCode))
        End Function

        Public Function GetItemName(ByVal itemCode As String) As DataTable
            Return DataStore.Query("SELECT ITC_DESC AS itc_desc FROM ITEM WHERE IT_CODE = @it", "@it", Trim(itemCode))
        End Function

        ''' <summary>The item's most recent batch with an expiry in the store.</summary>
        Public Function GetLatestBachDetails(ByVal itemCode As String, ByVal storeCounter As String) As DataTable
            Return DataStore.Query("SELECT ITC_BATCHNO AS itc_batchno, ITD_EXPDATE AS itd_expdate FROM STOCK " &
                                   "WHERE IT_CODE = @it AND ST_CODE = @st AND ITC_BATCHNO <> '' AND ITD_EXPDATE IS NOT NULL " &
                                   "ORDER BY DOC_DATE DESC, ID DESC LIMIT 1", "@it", Trim(itemCode), "@st", Trim(storeCounter))
        End Function

        ''' <summary>The item's last three receipts, newest first (latestOnly: the newest one).</summary>
        Public Function GetlastThreePurchaseDetailsGRN(ByVal itemCode As String, ByVal latestOnly As Boolean) As DataTable
            Return DataStore.Query(
                "SELECT s.DOC_NO AS doc, s.BILL_NO AS bill, s.DOC_DATE AS DAY, CAST(COALESCE(su.SUC_NAME, s.SU_CODE) AS TEXT) AS Suplier, " &
                "s.ITC_BATCHNO AS itc_batchno, s.RATE AS rates, s.MRP AS mrp, s.ORGMRP AS orgmrp, s.STKVALUE AS stkvalue, " &
                "s.PURQTY AS qty, s.PURTYPE AS purchtype, s.FREEQTY AS free, s.FREETYPE AS freetype " &
                "FROM STOCK s LEFT JOIN SUPPLIER su ON su.SU_CODE = s.SU_CODE WHERE s.IT_CODE = @it " &
                "ORDER BY s.DOC_DATE DESC, s.ID DESC LIMIT @n", "@it", Trim(itemCode), "@n", If(latestOnly, 1, 3))
        End Function

#End Region

#Region "Store parameters and checks"

        ''' <summary>One row for the store (all columns DBNull when the store is unknown).</summary>
        Public Function GetGRNbasedParameters(ByVal storeCounter As String) As DataTable
            Return DataStore.Query(
                "SELECT p.PSC_PURAPPROVALFORPOST, p.PSN_GRN_NETROUND, p.PSN_CESSPER, p.PSC_GST, p.PSC_EXPBATCH, p.PSC_BARCODEPRINT, " &
                "p.PSC_BARCODEQTY, p.PSN_ITEMEXPIRY, p.PSN_EXPIRYGRACE, p.PSC_ITEMLISTING, p.PSC_POVALIDATION, p.PSC_ACTIVEITEM, " &
                "p.PSN_QUANTITYROUND FROM (SELECT 1) x LEFT JOIN PSTPARAM p ON p.ST_CODE = @st", "@st", Trim(storeCounter))
        End Function

        Public Function LoadCommonParameters(ByVal storeCounter As String, ByVal hoCode As String) As StoreParameterDto
            Dim parameters As New StoreParameterDto With {.IssueByLoginUser = "N", .PSC_STOCKAFTERAPPROVAL = "N"}
            Dim rows As DataTable = DataStore.Query("SELECT PSC_ISSUEBYLOGINUSER, PSC_STOCKAFTERAPPROVAL FROM PSTPARAM WHERE ST_CODE = @st AND ST_MHCODE = @mh",
                                                    "@st", Trim(storeCounter), "@mh", Trim(hoCode))
            If rows.Rows.Count > 0 Then
                parameters.IssueByLoginUser = CStr(rows.Rows(0)("PSC_ISSUEBYLOGINUSER"))
                parameters.PSC_STOCKAFTERAPPROVAL = CStr(rows.Rows(0)("PSC_STOCKAFTERAPPROVAL"))
            End If
            Return parameters
        End Function

        ''' <summary>"Y" when the store receives approved purchase orders only; Nothing for an unknown store.</summary>
        Public Function ConfirmApprovalRequired(ByVal storeCounter As String) As Object
            Return DataStore.Scalar("SELECT PSC_POAPPROVAL FROM PSTPARAM WHERE ST_CODE = @st", "@st", Trim(storeCounter))
        End Function

        ''' <summary>The next GRN number of the store (column purchasenum).</summary>
        Public Function GetPurchaseNO(ByVal storeCounter As String) As DataTable
            Return DataStore.Query("SELECT CAST(COALESCE((SELECT LAST_NO FROM DOCCOUNTER WHERE ST_CODE = @st), 0) + 1 AS INTEGER) AS purchasenum",
                                   "@st", Trim(storeCounter))
        End Function

        ''' <summary>0 when the monthly process of that kind is done for the store and month, else 1.</summary>
        Public Function CheckMonthlyProcessExists(ByVal storeCounter As String, ByVal txnDate As Date, ByVal type As String) As Integer
            Dim done As Long = CLng(DataStore.Scalar("SELECT COUNT(*) FROM MONTHLYPROCESS WHERE ST_CODE = @st AND MP_MONTH = @month AND MP_TYPE = @type",
                                                     "@st", Trim(storeCounter), "@month", txnDate.ToString("yyyy-MM", CultureInfo.InvariantCulture), "@type", Trim(type)))
            Return If(done > 0, 0, 1)
        End Function

        ''' <summary>Saved, not cancelled GRNs of the supplier with the invoice number in the financial year.</summary>
        Public Function ConfirmInvoiceDuplication(ByVal finYear As String, ByVal supplierCode As String, ByVal invoiceNo As String,
                                                  ByVal purType As String, ByVal flag As String) As Integer
            Return CInt(DataStore.Scalar("SELECT COUNT(*) FROM GRNMASTER WHERE PUC_STATUS = 'S' AND PUC_CANCEL = 'N' AND PUC_FINYEAR = @fy " &
                                         "AND SU_CODE = @su AND UPPER(PUC_BILLNO) = UPPER(@bill)",
                                         "@fy", Trim(finYear), "@su", Trim(supplierCode), "@bill", Trim(invoiceNo)))
        End Function

        ''' <summary>Saved, not cancelled GRNs that received from the purchase order.</summary>
        Public Function ConfirmPOalreadyWithGRN(ByVal poSlno As String) As Integer
            Return CInt(DataStore.Scalar("SELECT COUNT(DISTINCT m.PUC_SLNO) FROM GRNDETAIL d JOIN GRNMASTER m ON m.PUC_SLNO = d.PUC_SLNO " &
                                         "WHERE m.PUC_STATUS = 'S' AND m.PUC_CANCEL = 'N' AND d.PDC_TYPE = 'P' AND d.PDC_DOCNO = @po",
                                         "@po", Trim(poSlno)))
        End Function

        ''' <summary>Temporary GRNs raised from the purchase order.</summary>
        Public Function ConfirmPOalreadyWithTempGRN(ByVal poSlno As String) As Integer
            Return CInt(DataStore.Scalar("SELECT COUNT(*) FROM TMPGRN WHERE GRC_POSLNO = @po", "@po", Trim(poSlno)))
        End Function

        ''' <summary>True when stock received by the GRN has been issued.</summary>
        Public Function CheckGRNIssued(ByVal pucSlno As String) As Boolean
            Return CLng(DataStore.Scalar("SELECT COUNT(*) FROM STOCK WHERE PUC_SLNO = @slno AND STN_BAL < STN_QTY", "@slno", Trim(pucSlno))) > 0
        End Function

#End Region

#Region "Purchase orders and temporary GRNs"

        ''' <summary>Purchase orders of the supplier for the store with a balance left (approved or not: PO_APPR_USR blank).</summary>
        Public Function GRNloadPurchaseOrders(ByVal supplierCode As String, ByVal storeCounter As String, ByVal mfCode As String) As DataTable
            Return DataStore.Query(
                "SELECT m.PO_NO, m.POC_SLNO, m.PO_APPR_USR, m.POD_DATE, su.SUC_NAME, m.SU_CODE, m.POC_GSTSUPPLIER, m.POC_IGSTBILL " &
                "FROM POMASTER m JOIN SUPPLIER su ON su.SU_CODE = m.SU_CODE " &
                "WHERE m.SU_CODE = @su AND m.ST_CODE = @st AND (@mf = '' OR m.POC_MFCODE = @mf) AND m.POC_CLOSED = 'N' " &
                "AND EXISTS (SELECT 1 FROM PODETAIL d WHERE d.POC_SLNO = m.POC_SLNO AND d.Amended = 'N' " &
                "AND (d.PDN_QTY > d.PDN_RCVQTY OR d.PDN_FREE > d.PDN_RCVFREE)) ORDER BY m.POD_DATE, m.PO_NO",
                "@su", Trim(supplierCode), "@st", Trim(storeCounter), "@mf", Trim(mfCode))
        End Function

        ''' <summary>POC_SLNO and PO_NO of the purchase orders in the list ("a,b", "a, b" or "a~b").</summary>
        Public Function GetDetailedPOs(ByVal poSlnos As String) As DataTable
            Dim args As New List(Of Object)
            Return DataStore.Query("SELECT POC_SLNO, PO_NO FROM POMASTER WHERE POC_SLNO IN (" & InList(poSlnos, args) & ") ORDER BY PO_NO", args.ToArray())
        End Function

        ''' <summary>Lines of the purchase orders in the list with their balances; mode "S" also the fully received lines.</summary>
        Public Function GetSelectPOdetails(ByVal poSlnos As String, ByVal mode As String) As DataTable
            Dim args As New List(Of Object) From {"@all", Trim(mode) = "S"}
            Return DataStore.Query(
                "SELECT m.POC_SLNO, m.PO_NO, m.POD_DATE, CAST(strftime('%d/%m/%Y', m.POD_DATE) AS TEXT) AS NEWDT, d.IT_CODE, i.ITC_DESC, " &
                "i.ITC_ALIAS, i.UNC_ALIAS, i.MCC_BATCHRQD, i.ITC_PURTYPE, i.ITC_FRETYPE, i.ITN_PACK AS itn_pack, i.ITN_STRIP, i.ITN_MRP, " &
                "i.ITN_ORIGINALMRP, d.PDN_ORIGINALMRP, d.PDN_MRP, d.PDN_RATE, d.PDN_QTY, d.PDN_FREE, " &
                "CAST(d.PDN_QTY - d.PDN_RCVQTY AS DOUBLE) AS bal_QTY, CAST(d.PDN_FREE - d.PDN_RCVFREE AS DOUBLE) AS bal_FREE, " &
                "d.PDN_DISPER, d.PDN_DISAMT, d.PDN_VALUE, d.POTAX, t.TXN_PURPER, t.TXN_SALPER, t.TXN_MRPPER, t.TXC_DESC, t.TXC_ALIAS, " &
                "t.TXC_FREEQTYTAX, m.poc_taxonmrp, m.POC_GSTSUPPLIER, m.POC_IGSTBILL, d.PDN_IGSTAMT AS PON_IGSTAMT, " &
                "d.PDN_CGSTAMT AS PON_CGSTAMT, d.PDN_SGSTAMT AS PON_SGSTAMT, d.PDN_IGSTAMT, d.PDN_IGSTPER, d.PDN_CGSTAMT, d.PDN_CGSTPER, " &
                "d.PDN_SGSTAMT, d.PDN_SGSTPER, d.Amended " &
                "FROM POMASTER m JOIN PODETAIL d ON d.POC_SLNO = m.POC_SLNO JOIN ITEM i ON i.IT_CODE = d.IT_CODE " &
                "LEFT JOIN TAX t ON t.TX_CODE = d.POTAX WHERE m.POC_SLNO IN (" & InList(poSlnos, args) & ") " &
                "AND (@all = 1 OR d.PDN_QTY > d.PDN_RCVQTY OR d.PDN_FREE > d.PDN_RCVFREE) ORDER BY m.PO_NO, d.IT_CODE", args.ToArray())
        End Function

        ''' <summary>Common other charges of the purchase orders in the list, one row per order and charge.</summary>
        Public Function GetPOCommonOtherCharges(ByVal poSlnos As String) As DataTable
            Dim args As New List(Of Object)
            Return DataStore.Query(
                "SELECT c.CH_CODE AS ChargesCode, ch.CHC_DESC AS ChargesName, ch.CHC_ALIAS AS ChargesAlias, " &
                "CAST(CASE ch.CHC_TYPE WHEN 'A' THEN 'Add' ELSE 'Deduct' END AS TEXT) AS TypeName, ch.CHC_TYPE AS TypeCode, " &
                "c.PON_AMOUNT AS Amount, ch.EXCLUDESTOCKVAL FROM POCOMMONCHARGES c JOIN CHARGES ch ON ch.CH_CODE = c.CH_CODE " &
                "WHERE c.POC_SLNO IN (" & InList(poSlnos, args) & ") ORDER BY c.POC_SLNO, c.CH_CODE", args.ToArray())
        End Function

        Public Function GetPOItemWiseOtherCharges(ByVal poSlno As String, ByVal itemCode As String) As DataTable
            Return DataStore.Query("SELECT c.CH_CODE, ch.CHC_DESC, ch.CHC_ALIAS, c.PON_AMOUNT FROM POITEMCHARGES c JOIN CHARGES ch ON ch.CH_CODE = c.CH_CODE " &
                                   "WHERE c.POC_SLNO = @po AND c.IT_CODE = @it ORDER BY c.CH_CODE", "@po", Trim(poSlno), "@it", Trim(itemCode))
        End Function

        ''' <summary>Temporary GRNs of the supplier for the store not yet taken into a GRN.</summary>
        Public Function GetTemporaryGRNs(ByVal supplierCode As String, ByVal storeCounter As String, ByVal mfCode As String) As DataTable
            Return DataStore.Query(
                "SELECT g.GR_NO, g.GRC_SLNO, g.GRD_DATE, su.SUC_NAME, g.SU_CODE, g.GRC_GSTSUPPLIER, g.GRC_IGSTBILL " &
                "FROM TMPGRN g JOIN SUPPLIER su ON su.SU_CODE = g.SU_CODE WHERE g.SU_CODE = @su AND g.ST_CODE = @st " &
                "AND (@mf = '' OR g.GRC_MFCODE = @mf) AND g.GRC_USED = 'N' ORDER BY g.GRD_DATE, g.GR_NO",
                "@su", Trim(supplierCode), "@st", Trim(storeCounter), "@mf", Trim(mfCode))
        End Function

        ''' <summary>Lines of the temporary GRNs in the list ("a,b" or one GRC_SLNO), the rows of an item together.</summary>
        Public Function GetDetailedTMPgrn(ByVal grcSlnos As String, ByVal mode As String) As DataTable
            Dim args As New List(Of Object)
            Return DataStore.Query(
                "SELECT g.GRC_SLNO, g.GR_NO, g.GRD_DATE, g.GRC_TYPE, d.GRC_OFFERITEM, g.GRC_GSTSUPPLIER, g.GRC_IGSTBILL, g.grc_taxonmrp, " &
                "d.IT_CODE, i.ITC_DESC, i.ITC_ALIAS, d.ITC_SLNO, d.ITC_BATCHNO, d.ITD_EXPDATE, i.ITC_PURTYPE, i.ITC_FRETYPE, i.ITC_MRPTYPE, " &
                "i.MCC_BATCHRQD, i.UNC_ALIAS, d.ITN_MRP, i.ITN_PACK, i.ITN_STRIP, d.GRNITN_ORIGINALMRP, i.ITN_ORIGINALMRP AS MEDDESCITN_ORIGINALMRP, " &
                "d.GRNTX_CODE, t.TXC_DESC, t.TXC_ALIAS, t.TXC_FREEQTYTAX, t.TXN_PURPER, t.TXN_SALPER, t.TXN_MRPPER, " &
                "d.GRN_RATE, d.GRN_AMOUNT, d.GRN_TAXPER, d.GRN_DISPER, d.GRN_DISAMT, d.GDN_CGSTAMT AS GRN_CGSTAMT, " &
                "d.GDN_SGSTAMT AS GRN_SGSTAMT, d.GDN_IGSTAMT AS GRN_IGSTAMT, d.GDN_CGSTAMT, d.GDN_CGSTPER, d.GDN_SGSTAMT, d.GDN_SGSTPER, " &
                "d.GDN_IGSTAMT, d.GDN_IGSTPER, d.grn_actqty, d.grn_actfree, d.grn_mrkqty, d.grn_mrkfree " &
                "FROM TMPGRN g JOIN TMPGRNDETAIL d ON d.GRC_SLNO = g.GRC_SLNO JOIN ITEM i ON i.IT_CODE = d.IT_CODE " &
                "LEFT JOIN TAX t ON t.TX_CODE = d.GRNTX_CODE WHERE g.GRC_SLNO IN (" & InList(grcSlnos, args) & ") " &
                "ORDER BY g.GRC_SLNO, d.IT_CODE, d.ITC_SLNO", args.ToArray())
        End Function

#End Region

#Region "Saved and held GRNs"

        Public Function GetSavedGRNmasterInfo(ByVal pucSlno As String) As DataTable
            Return MasterInfo(pucSlno, "S")
        End Function

        Public Function GetHeldGRNmasterInfo(ByVal pucSlno As String) As DataTable
            Return MasterInfo(pucSlno, "H")
        End Function

        Public Function GetSavedGRNdetailInfo(ByVal pucSlno As String) As DataTable
            Return DetailInfo(pucSlno, "S")
        End Function

        Public Function GetHeldGRNdetailInfo(ByVal pucSlno As String) As DataTable
            Return DetailInfo(pucSlno, "H")
        End Function

        Public Function GetCommonOtherCharges(ByVal pucSlno As String) As DataTable
            Return CommonCharges(pucSlno, "S")
        End Function

        Public Function GetHeldCommonOtherCharges(ByVal pucSlno As String) As DataTable
            Return CommonCharges(pucSlno, "H")
        End Function

        Public Function GetBatchWiseOtherCharges(ByVal pucSlno As String, ByVal itcSlno As String, ByVal itemCode As String, ByVal typeCode As String) As DataTable
            Return BatchCharges(pucSlno, itcSlno, itemCode, typeCode, "S")
        End Function

        Public Function GetHeldBatchWiseOtherCharges(ByVal pucSlno As String, ByVal itcSlno As String, ByVal itemCode As String, ByVal typeCode As String) As DataTable
            Return BatchCharges(pucSlno, itcSlno, itemCode, typeCode, "H")
        End Function

        ''' <summary>GRNs the user has put on hold in the store.</summary>
        Public Function GetHeldGRNs(ByVal userCode As String, ByVal storeCounter As String, ByVal mfCode As String) As DataTable
            Return DataStore.Query(
                "SELECT m.PU_NO, m.PUC_SLNO, m.PUC_BILLNO, m.PUD_DATE, su.SUC_NAME, m.SU_CODE FROM GRNMASTER m " &
                "LEFT JOIN SUPPLIER su ON su.SU_CODE = m.SU_CODE WHERE m.PUC_STATUS = 'H' AND m.PUC_USER = @us AND m.ST_CODE = @st " &
                "AND (@mf = '' OR m.PUC_MFCODE = @mf) ORDER BY m.PUC_SLNO",
                "@us", Trim(userCode), "@st", Trim(storeCounter), "@mf", Trim(mfCode))
        End Function

        Private Function MasterInfo(ByVal pucSlno As String, ByVal status As String) As DataTable
            Return DataStore.Query(
                "SELECT m.PUC_SLNO, m.PU_NO, m.PUC_CANCEL, m.PUD_DATE, m.PUD_RECDATE, m.PUD_BILLDATE, m.PUC_TYPE, m.SU_CODE, su.SUC_NAME, " &
                "m.PUC_MFCODE, mf.MFC_DESC, m.PUC_DESC, m.PUC_BILLNO, NULL AS disper, NULL AS disamt, m.TMPAMT, m.PUN_AMOUNT, m.PUN_TAX, " &
                "m.PUN_CESS, m.PUC_GSTSUPPLIER, m.PDC_IGSTBILL, m.PUN_IGSTAMT, m.PUN_CGSTAMT, m.PUN_SGSTAMT, m.PUN_OTHRAMT, " &
                "m.pun_cashdiscount, m.pun_cashdisper, m.puc_approval FROM GRNMASTER m " &
                "LEFT JOIN SUPPLIER su ON su.SU_CODE = m.SU_CODE LEFT JOIN MANUFACTURER mf ON mf.MF_CODE = m.PUC_MFCODE " &
                "WHERE m.PUC_SLNO = @slno AND m.PUC_STATUS = @status", "@slno", Trim(pucSlno), "@status", status)
        End Function

        ''' <summary>Batch rows in entry order; medstockqty is what is left of the batch's stock in single units (the page compares it with
        ''' the received and free quantities turned into units: "B" × strip × pack, "P" × strip), ITC_FLAG "N" once some was issued.</summary>
        Private Function DetailInfo(ByVal pucSlno As String, ByVal status As String) As DataTable
            Return DataStore.Query(
                "SELECT d.PUC_SLNO, g.GR_NO, po.PO_NO, d.PDC_DOCNO, d.pdc_docslno, d.PDC_TYPE, d.pdc_doctype, d.PDD_DOCDT, d.PDC_OFFERITEM, " &
                "d.IT_CODE, i.ITC_DESC, i.ITC_ALIAS, d.ITC_SLNO, CAST(CASE WHEN s.STN_BAL < s.STN_QTY THEN 'N' ELSE 'Y' END AS TEXT) AS ITC_FLAG, " &
                "d.ITC_BATCHNO, d.ITD_EXPDATE, d.ITC_PURTYPE, d.ITC_FRETYPE, d.ITC_MRPTYPE, i.ITC_PURTYPE AS PURTYPE, i.ITC_MRPTYPE AS MRPTYPE, " &
                "d.ITN_PACK, d.ITN_STRIP, d.ITN_MRP, d.ITN_ORIGINALMRP, d.MCC_BATCHRQD, i.MCN_CESSPER, d.PUN_CESS, " &
                "d.PDN_QTY * " & Units("d.ITC_PURTYPE") & " + d.PDN_FREE * " & Units("d.ITC_FRETYPE") & " - (s.STN_QTY - s.STN_BAL) * " &
                Units("d.ITC_PURTYPE") & " AS medstockqty, " &
                "i.UNC_ALIAS, d.TX_CODE, t.TXC_DESC, t.TXC_ALIAS, t.TXC_FREEQTYTAX, t.TXN_PURPER, t.TXN_SALPER, t.TXN_MRPPER, " &
                "d.PDN_QTY, d.PDN_FREE, d.PDN_RATE, d.PDN_TAXAMT, d.pdn_disper, d.pdn_disamt, d.PDN_IGSTAMT, d.PDN_IGSTPER, " &
                "d.PDN_CGSTAMT, d.PDN_CGSTPER, d.PDN_SGSTAMT, d.PDN_SGSTPER, d.PDN_BARCODE, m.PUD_DATE, m.SU_CODE " &
                "FROM GRNDETAIL d JOIN GRNMASTER m ON m.PUC_SLNO = d.PUC_SLNO LEFT JOIN ITEM i ON i.IT_CODE = d.IT_CODE " &
                "LEFT JOIN TAX t ON t.TX_CODE = d.TX_CODE LEFT JOIN POMASTER po ON d.PDC_TYPE = 'P' AND po.POC_SLNO = d.PDC_DOCNO " &
                "LEFT JOIN TMPGRN g ON d.PDC_TYPE = 'G' AND g.GRC_SLNO = d.PDC_DOCNO LEFT JOIN STOCK s ON s.PDN_ID = d.ID " &
                "WHERE d.PUC_SLNO = @slno AND m.PUC_STATUS = @status ORDER BY d.PDN_ORDER, d.ID", "@slno", Trim(pucSlno), "@status", status)
        End Function

        ''' <summary>SQL for the single units in one of a GRN row's quantity types.</summary>
        Private Shared Function Units(ByVal typeColumn As String) As String
            Return "(CASE " & typeColumn & " WHEN 'B' THEN d.ITN_STRIP * d.ITN_PACK WHEN 'P' THEN d.ITN_STRIP ELSE 1 END)"
        End Function

        Private Function CommonCharges(ByVal pucSlno As String, ByVal status As String) As DataTable
            Return DataStore.Query(
                "SELECT CAST(ROW_NUMBER() OVER (ORDER BY c.ID) AS INTEGER) AS Slno, ch.CHC_DESC AS ChargesName, c.CH_CODE AS ChargesCode, " &
                "ch.CHC_ALIAS AS ChargesAlias, CAST(CASE c.CHC_TYPE WHEN 'A' THEN 'Add' ELSE 'Deduct' END AS TEXT) AS TypeName, " &
                "c.CHC_TYPE AS TypeCode, c.PUN_AMOUNT AS Amount, c.CHC_EXCLUDESTOCKVAL AS EXCLUDESTOCKVAL FROM GRNCOMMONCHARGES c " &
                "JOIN GRNMASTER m ON m.PUC_SLNO = c.PUC_SLNO JOIN CHARGES ch ON ch.CH_CODE = c.CH_CODE " &
                "WHERE c.PUC_SLNO = @slno AND m.PUC_STATUS = @status ORDER BY c.ID", "@slno", Trim(pucSlno), "@status", status)
        End Function

        Private Function BatchCharges(ByVal pucSlno As String, ByVal itcSlno As String, ByVal itemCode As String, ByVal typeCode As String,
                                      ByVal status As String) As DataTable
            Return DataStore.Query(
                "SELECT c.CH_CODE, ch.CHC_DESC, ch.CHC_ALIAS, c.PUN_AMOUNT FROM GRNBATCHCHARGES c JOIN GRNMASTER m ON m.PUC_SLNO = c.PUC_SLNO " &
                "JOIN CHARGES ch ON ch.CH_CODE = c.CH_CODE WHERE c.PUC_SLNO = @slno AND c.ITC_SLNO = @itc AND c.IT_CODE = @it " &
                "AND c.PDC_TYPE = @type AND m.PUC_STATUS = @status ORDER BY c.rowid",
                "@slno", Trim(pucSlno), "@itc", Trim(itcSlno), "@it", Trim(itemCode), "@type", Trim(typeCode), "@status", status)
        End Function

#End Region

#Region "Saving"

        ''' <summary>Saves the GRN with its stock. master.PucSlNo set: replaces that saved GRN; heldPucSlno set: the held
        ''' GRN becomes this saved one. Returns "T" saved, "F" failed, "I" its stock was issued, "G" it was converted to a
        ''' store issue, "B" &amp; item code when a batch-required row lacks its batch or expiry.</summary>
        Public Function SaveGRN(ByVal master As GRNMasterDTO, ByVal batchCharges As List(Of GRNbatchOtherCharges),
                                ByVal commonCharges As List(Of GRNCommonCharges), ByVal heldPucSlno As String) As String
            Try
                Return DataStore.InTransaction(Function(tx) WriteGRN(tx, master, batchCharges, commonCharges, heldPucSlno, True))
            Catch ex As Exception
                Call New GenFunction().AddToLogFile("PharmacyStoreBLL.SaveGRN : " & ex.Message, ex)
                Return "F"
            End Try
        End Function

        ''' <summary>Puts the GRN on hold (no stock); master.PucSlNo set: replaces that held GRN.
        ''' Returns "T", "F", or "I" when that GRN has been saved meanwhile.</summary>
        Public Function HoldingGRN(ByVal master As GRNMasterDTO, ByVal batchCharges As List(Of GRNbatchOtherCharges),
                                   ByVal commonCharges As List(Of GRNCommonCharges)) As String
            Try
                Return DataStore.InTransaction(Function(tx) WriteGRN(tx, master, batchCharges, commonCharges, "", False))
            Catch ex As Exception
                Call New GenFunction().AddToLogFile("PharmacyStoreBLL.HoldingGRN : " & ex.Message, ex)
                Return "F"
            End Try
        End Function

        Private Function WriteGRN(ByVal tx As SqliteTransaction, ByVal master As GRNMasterDTO, ByVal batchCharges As List(Of GRNbatchOtherCharges),
                                  ByVal commonCharges As List(Of GRNCommonCharges), ByVal heldPucSlno As String, ByVal saving As Boolean) As String
            If master.ListDetailDTO Is Nothing OrElse master.ListDetailDTO.Count = 0 Then Return "F"
            If saving Then
                For Each row As GRNDetailsDTO In master.ListDetailDTO
                    If Trim(row.MccBatchRequired) = "Y" AndAlso (Trim(row.ItcBatchNo) = "" OrElse row.ItdExpDate = Date.MinValue) Then Return "B" & Trim(row.ItemCode)
                Next
            End If

            ' The GRN this one replaces, if any.
            Dim editing As Boolean = saving AndAlso Trim(master.PucSlNo) <> ""
            Dim slno As String = If(saving AndAlso Not editing, Trim(heldPucSlno), Trim(master.PucSlNo))
            Dim old As DataTable = DataStore.Query(tx,
                "SELECT PUC_STATUS, PU_NO, PUC_CANCEL, (SELECT COUNT(*) FROM STOREISSUE WHERE PUC_SLNO = m.PUC_SLNO) AS CONVERTED, " &
                "(SELECT COUNT(*) FROM STOCK WHERE PUC_SLNO = m.PUC_SLNO AND STN_BAL < STN_QTY) AS ISSUED FROM GRNMASTER m WHERE PUC_SLNO = @slno",
                "@slno", slno)
            Dim oldStatus As String = If(old.Rows.Count > 0, CStr(old.Rows(0)("PUC_STATUS")), "")
            Dim puNo As Object = Nothing
            If editing Then
                If oldStatus <> "S" OrElse CStr(old.Rows(0)("PUC_CANCEL")) = "Y" Then Return "F"
                If CLng(old.Rows(0)("CONVERTED")) > 0 Then Return "G"
                If CLng(old.Rows(0)("ISSUED")) > 0 Then Return "I"
                puNo = old.Rows(0)("PU_NO")
                ApplyReceipt(tx, slno, -1)
            ElseIf oldStatus = "S" Then
                Return If(saving, "F", "I") ' saved meanwhile (a held GRN can be saved once)
            ElseIf oldStatus = "" Then
                slno = ""
            End If
            If saving AndAlso Not editing Then
                puNo = DataStore.Scalar(tx, "INSERT INTO DOCCOUNTER (ST_CODE, LAST_NO) VALUES (@st, 1) " &
                                            "ON CONFLICT (ST_CODE) DO UPDATE SET LAST_NO = LAST_NO + 1 RETURNING LAST_NO", "@st", Trim(master.StoreCode))
            End If
            If slno <> "" Then
                For Each table As String In {"GRNMASTER", "GRNDETAIL", "GRNBATCHCHARGES", "GRNCOMMONCHARGES", "STOCK"}
                    DataStore.Execute(tx, "DELETE FROM " & table & " WHERE PUC_SLNO = @slno", "@slno", slno)
                Next
            End If

            With master
                DataStore.Execute(tx,
                    "INSERT INTO GRNMASTER (PUC_SLNO, PUC_STATUS, PU_NO, ST_CODE, PUC_MHCODE, PUD_DATE, PUD_RECDATE, PUD_BILLDATE, PUC_TYPE, SU_CODE, " &
                    "PUC_MFCODE, PUC_DESC, PUC_BILLNO, PUC_FINYEAR, PUN_AMOUNT, PUN_TAX, PUN_CESS, PUN_OTHRAMT, PUN_OTHRAMTNOTINSTOCK, PUN_ITOTHRAMT, " &
                    "PUN_IGSTAMT, PUN_CGSTAMT, PUN_SGSTAMT, PUN_ROUND, pun_cashdiscount, pun_cashdisper, TMPAMT, PUC_GSTSUPPLIER, PDC_IGSTBILL, " &
                    "puc_approval, PUC_APPUSER, PUD_APPDATE, PUC_USER) VALUES (@slno, @status, @puno, @st, @mh, @date, @recdate, @billdate, @type, @su, " &
                    "@mf, @desc, @bill, @fy, @amount, @tax, @cess, @other, @othernotinstock, @itother, @igst, @cgst, @sgst, @round, @cashdis, " &
                    "@cashdisper, @total, @gstsupplier, @igstbill, @approval, @appuser, @appdate, @user)",
                    "@slno", If(slno = "", Nothing, slno), "@status", If(saving, "S", "H"), "@puno", puNo, "@st", Trim(.StoreCode),
                    "@mh", Trim(.HoCode), "@date", .PudDate, "@recdate", .PudRecdDate, "@billdate", .PudBillDate, "@type", .PucType,
                    "@su", Trim(.SupplierCode), "@mf", Trim(.PucMfcode), "@desc", Unquote(.PucDesc), "@bill", Unquote(.PucBillno),
                    "@fy", Trim(.PucFinYear), "@amount", .PunAmount, "@tax", .PunTax, "@cess", .PunCess, "@other", .PunOtherAmount,
                    "@othernotinstock", .Othramtnotinstock, "@itother", .PunItOtherAmount, "@igst", .IGSTAMT, "@cgst", .CGSTAMT, "@sgst", .SGSTAMT,
                    "@round", .PunRound, "@cashdis", .PunCashDiscount, "@cashdisper", .PunCashDisPercentage,
                    "@total", .PunAmount + .PunTax + .PunCess + .PunOtherAmount - .PunCashDiscount + .PunRound,
                    "@gstsupplier", If(Trim(.RegisteredSupplier) = "Y", "Y", "N"), "@igstbill", If(.InterStateGST, "Y", "N"),
                    "@approval", If(.PucApproval = "Y"c, "Y", "N"), "@appuser", Trim(.PucAppUserCode), "@appdate", .PucAppDate, "@user", Trim(.Usercode))
            End With
            slno = CStr(DataStore.Scalar(tx, "SELECT last_insert_rowid()"))

            For Each row As GRNDetailsDTO In master.ListDetailDTO
                DataStore.Execute(tx,
                    "INSERT INTO GRNDETAIL (PUC_SLNO, PDN_ORDER, IT_CODE, ITC_SLNO, ITC_BATCHNO, ITD_EXPDATE, PDC_TYPE, pdc_doctype, PDC_DOCNO, " &
                    "pdc_docslno, PDD_DOCDT, PDC_OFFERITEM, ITC_PURTYPE, ITC_FRETYPE, ITC_MRPTYPE, ITN_PACK, ITN_STRIP, ITN_MRP, ITN_ORIGINALMRP, " &
                    "MCC_BATCHRQD, TX_CODE, PDN_QTY, PDN_FREE, PDN_RATE, PDN_TAXAMT, PDN_TAXPER, pdn_disper, pdn_disamt, PDN_IGSTAMT, PDN_IGSTPER, " &
                    "PDN_CGSTAMT, PDN_CGSTPER, PDN_SGSTAMT, PDN_SGSTPER, PDN_CRATIO, PDN_SRATIO, PUN_CESS, PDN_OTHERAMT, PDN_ITOTHERAMT, PDN_STVAL, " &
                    "PDN_BARCODE, PUC_TAXONMRP, PDN_FREEQTYTAX) VALUES (@slno, @order, @it, @itc, @batch, @exp, @type, @doctype, @docno, @docslno, " &
                    "@docdate, @offer, @purtype, @fretype, @mrptype, @pack, @strip, @mrp, @orgmrp, @batchrqd, @tax, @qty, @free, @rate, @taxamt, " &
                    "@taxper, @disper, @disamt, @igst, @igstper, @cgst, @cgstper, @sgst, @sgstper, @cratio, @sratio, @cess, @other, @itother, " &
                    "@stval, @barcode, @taxonmrp, @freeqtytax)",
                    "@slno", slno, "@order", row.PdnOrder, "@it", Trim(row.ItemCode), "@itc", Trim(row.ItcSlNo), "@batch", Unquote(row.ItcBatchNo),
                    "@exp", row.ItdExpDate, "@type", Trim(row.PdcType), "@doctype", row.PdcDocType, "@docno", Trim(row.PdcDocNo),
                    "@docslno", Trim(row.PdcDocSlNo), "@docdate", row.PddDocDate, "@offer", If(Trim(row.offeritem) = "Y", "Y", "N"),
                    "@purtype", Trim(row.ItcPType), "@fretype", Trim(row.ItcFreeType), "@mrptype", Trim(row.ItcMrpType), "@pack", row.ItnPack,
                    "@strip", row.ItnStrip, "@mrp", row.ItnMrp, "@orgmrp", row.ItnOriginalMrp, "@batchrqd", Trim(row.MccBatchRequired),
                    "@tax", Trim(row.TaxCode), "@qty", row.PdnQty, "@free", row.PdnFree, "@rate", row.PdnRate, "@taxamt", row.PdnTaxAmount,
                    "@taxper", row.PdnTaxPer, "@disper", row.PdndisPer, "@disamt", row.PdnDisAmount, "@igst", row.Iamt, "@igstper", row.Iper,
                    "@cgst", row.Camt, "@cgstper", row.Cper, "@sgst", row.Samt, "@sgstper", row.Sper, "@cratio", row.Cratio, "@sratio", row.Sratio,
                    "@cess", row.PunCess, "@other", row.PdnOtherAmount, "@itother", row.PdnItOtherAmount, "@stval", row.PdnStVal,
                    "@barcode", row.PdnBarcode, "@taxonmrp", Trim(row.PucTaxOnMrp), "@freeqtytax", Trim(row.freeqtytaxrequired))
            Next
            For Each charge As GRNbatchOtherCharges In If(batchCharges, New List(Of GRNbatchOtherCharges))
                DataStore.Execute(tx, "INSERT INTO GRNBATCHCHARGES (PUC_SLNO, ITC_SLNO, IT_CODE, PDC_TYPE, CH_CODE, PUN_AMOUNT) " &
                                      "VALUES (@slno, @itc, @it, @type, @ch, @amount)",
                                  "@slno", slno, "@itc", Trim(charge.ITCslno), "@it", Trim(charge.ItemCode), "@type", Trim(charge.PDCtype),
                                  "@ch", Trim(charge.ChargesCode), "@amount", charge.Amount)
            Next
            For Each charge As GRNCommonCharges In If(commonCharges, New List(Of GRNCommonCharges))
                DataStore.Execute(tx, "INSERT INTO GRNCOMMONCHARGES (PUC_SLNO, CH_CODE, CHC_TYPE, PUN_AMOUNT, CHC_EXCLUDESTOCKVAL, PUC_MHCODE, " &
                                      "ST_CODE, PUD_DATE) VALUES (@slno, @ch, @type, @amount, @exclude, @mh, @st, @date)",
                                  "@slno", slno, "@ch", Trim(charge.CH_CODE), "@type", Trim(charge.CHC_TYPE), "@amount", charge.PUN_AMOUNT,
                                  "@exclude", If(Trim(charge.CHC_EXCLUDESTOCKVAL) = "Y", "Y", "N"), "@mh", Trim(charge.PUC_MHCODE),
                                  "@st", Trim(charge.ST_CODE), "@date", charge.PUD_DATE)
            Next

            If saving Then
                DataStore.Execute(tx, "UPDATE GRNDETAIL SET PDN_BARCODE = 100000 + ID WHERE PUC_SLNO = @slno AND PDN_BARCODE = 0", "@slno", slno)
                DataStore.Execute(tx,
                    "INSERT INTO STOCK (ST_CODE, IT_CODE, ITC_BATCHNO, ITD_EXPDATE, PUC_SLNO, PDN_ID, STN_QTY, STN_BAL, SU_CODE, DOC_NO, BILL_NO, " &
                    "DOC_DATE, RATE, MRP, ORGMRP, STKVALUE, PURQTY, FREEQTY, PURTYPE, FREETYPE) SELECT m.ST_CODE, d.IT_CODE, d.ITC_BATCHNO, " &
                    "d.ITD_EXPDATE, m.PUC_SLNO, d.ID, d.PDN_QTY + d.PDN_FREE, d.PDN_QTY + d.PDN_FREE, m.SU_CODE, m.PU_NO, m.PUC_BILLNO, m.PUD_DATE, " &
                    "d.PDN_RATE, d.ITN_MRP, d.ITN_ORIGINALMRP, d.PDN_STVAL, d.PDN_QTY, d.PDN_FREE, d.ITC_PURTYPE, d.ITC_FRETYPE " &
                    "FROM GRNDETAIL d JOIN GRNMASTER m ON m.PUC_SLNO = d.PUC_SLNO WHERE d.PUC_SLNO = @slno", "@slno", slno)
                ApplyReceipt(tx, slno, 1)
            End If
            Return "T"
        End Function

        ''' <summary>sign 1: the GRN's PO rows raise what the POs have received, its temporary GRN rows what those have
        ''' given and mark them used; sign -1 undoes that.</summary>
        Private Sub ApplyReceipt(ByVal tx As SqliteTransaction, ByVal slno As String, ByVal sign As Integer)
            Const poRows As String = "FROM GRNDETAIL d WHERE d.PUC_SLNO = @slno AND d.PDC_TYPE = 'P' AND d.PDC_DOCNO = CAST(PODETAIL.POC_SLNO AS TEXT) " &
                                     "AND d.IT_CODE = PODETAIL.IT_CODE"
            Const tmpRows As String = "FROM GRNDETAIL d WHERE d.PUC_SLNO = @slno AND d.PDC_TYPE = 'G' AND d.PDC_DOCNO = CAST(TMPGRNDETAIL.GRC_SLNO AS TEXT) " &
                                      "AND d.pdc_docslno = TMPGRNDETAIL.ITC_SLNO AND d.IT_CODE = TMPGRNDETAIL.IT_CODE"
            DataStore.Execute(tx, "UPDATE PODETAIL SET PDN_RCVQTY = PDN_RCVQTY + @sign * (SELECT SUM(d.PDN_QTY) " & poRows & "), " &
                                  "PDN_RCVFREE = PDN_RCVFREE + @sign * (SELECT SUM(d.PDN_FREE) " & poRows & ") WHERE EXISTS (SELECT 1 " & poRows & ")",
                              "@slno", slno, "@sign", sign)
            DataStore.Execute(tx, "UPDATE TMPGRNDETAIL SET grn_mrkqty = grn_mrkqty + @sign * (SELECT CAST(SUM(d.PDN_QTY) AS INTEGER) " & tmpRows & "), " &
                                  "grn_mrkfree = grn_mrkfree + @sign * (SELECT CAST(SUM(d.PDN_FREE) AS INTEGER) " & tmpRows & ") " &
                                  "WHERE EXISTS (SELECT 1 " & tmpRows & ")", "@slno", slno, "@sign", sign)
            DataStore.Execute(tx, "UPDATE TMPGRN SET GRC_USED = @used WHERE CAST(GRC_SLNO AS TEXT) IN " &
                                  "(SELECT PDC_DOCNO FROM GRNDETAIL WHERE PUC_SLNO = @slno AND PDC_TYPE = 'G')",
                              "@slno", slno, "@used", If(sign > 0, "Y", "N"))
        End Sub

        ''' <summary>True: cancelled (its stock removed, PO balances and temporary GRNs given back); False: its stock was
        ''' issued; a message otherwise.</summary>
        Public Function CancelGRN(ByVal pucSlno As String, ByVal reason As String) As Object
            Dim slno As String = Trim(pucSlno)
            Try
                Return DataStore.InTransaction(Of Object)(
                    Function(tx)
                        Dim grn As DataTable = DataStore.Query(tx,
                            "SELECT PUC_CANCEL, (SELECT COUNT(*) FROM STOCK WHERE PUC_SLNO = m.PUC_SLNO AND STN_BAL < STN_QTY) AS ISSUED " &
                            "FROM GRNMASTER m WHERE PUC_SLNO = @slno AND PUC_STATUS = 'S'", "@slno", slno)
                        If grn.Rows.Count = 0 Then Return "GRN not found"
                        If CStr(grn.Rows(0)("PUC_CANCEL")) = "Y" Then Return "GRN already cancelled"
                        If CLng(grn.Rows(0)("ISSUED")) > 0 Then Return False
                        ApplyReceipt(tx, slno, -1)
                        DataStore.Execute(tx, "DELETE FROM STOCK WHERE PUC_SLNO = @slno", "@slno", slno)
                        DataStore.Execute(tx, "UPDATE GRNMASTER SET PUC_CANCEL = 'Y', PUC_CANCELREASON = @reason, PUD_CANCELDATE = @now WHERE PUC_SLNO = @slno",
                                          "@slno", slno, "@reason", Trim(reason), "@now", Now)
                        DataStore.Execute(tx, "UPDATE GRNBATCHCHARGES SET PUC_CANCEL = 'Y' WHERE PUC_SLNO = @slno", "@slno", slno)
                        DataStore.Execute(tx, "UPDATE GRNCOMMONCHARGES SET PUC_CANCEL = 'Y' WHERE PUC_SLNO = @slno", "@slno", slno)
                        Return True
                    End Function)
            Catch ex As Exception
                Call New GenFunction().AddToLogFile("PharmacyStoreBLL.CancelGRN : " & ex.Message, ex)
                Return "Unable to cancel the GRN"
            End Try
        End Function

        ''' <summary>Issues the GRN's remaining stock to an outlet. "True" when done, else the reason.</summary>
        Public Function SaveGRNConversionToDirectStoreIssue(ByVal dto As GRNCoverionToDirectStoreIssueDTO) As String
            Return ConvertToIssue(dto, "D")
        End Function

        ''' <summary>Issues the GRN's remaining stock to another store. "True" when done, else the reason.</summary>
        Public Function SaveGRNConversionToStoretoStoreIssue(ByVal dto As GRNCoverionToDirectStoreIssueDTO) As String
            Return ConvertToIssue(dto, "S")
        End Function

        Private Function ConvertToIssue(ByVal dto As GRNCoverionToDirectStoreIssueDTO, ByVal issueType As String) As String
            Try
                Return DataStore.InTransaction(
                    Function(tx)
                        Dim slno As String = Trim(dto.PucSlno)
                        Dim grn As DataTable = DataStore.Query(tx,
                            "SELECT PUC_CANCEL, (SELECT COUNT(*) FROM STOREISSUE WHERE PUC_SLNO = m.PUC_SLNO) AS CONVERTED, " &
                            "(SELECT COUNT(*) FROM STOCK WHERE PUC_SLNO = m.PUC_SLNO AND STN_BAL > 0) AS INSTOCK " &
                            "FROM GRNMASTER m WHERE PUC_SLNO = @slno AND PUC_STATUS = 'S'", "@slno", slno)
                        If grn.Rows.Count = 0 Then Return "GRN not found"
                        If CStr(grn.Rows(0)("PUC_CANCEL")) = "Y" Then Return "GRN is cancelled"
                        If CLng(grn.Rows(0)("CONVERTED")) > 0 Then Return "GRN already converted"
                        If CLng(grn.Rows(0)("INSTOCK")) = 0 Then Return "No stock left to issue"
                        DataStore.Execute(tx,
                            "INSERT INTO STOREISSUE (PUC_SLNO, SI_TYPE, ST_CODE, MH_CODE, OU_CODE, OUC_TYPE, DEST_STCODE, DEST_MHCODE, ISSUED_BY, " &
                            "RECEIVED_BY, US_CODE, SID_DATE) VALUES (@slno, @type, @st, @mh, @ou, @outype, @destst, @destmh, @issuedby, @receivedby, @us, @now)",
                            "@slno", slno, "@type", issueType, "@st", Trim(dto.StCode), "@mh", Trim(dto.MhCode), "@ou", Trim(dto.OuCode),
                            "@outype", Trim(dto.OucType), "@destst", Trim(dto.SIC_DESTSTCODE), "@destmh", Trim(dto.DestMhCode),
                            "@issuedby", Trim(dto.IssuedBy), "@receivedby", Trim(dto.ReceivedBy), "@us", Trim(dto.UsCode), "@now", Now)
                        Dim issueId As Object = DataStore.Scalar(tx, "SELECT last_insert_rowid()")
                        DataStore.Execute(tx, "INSERT INTO STOREISSUEDETAIL (SI_ID, STOCK_ID, IT_CODE, ITC_BATCHNO, ITD_EXPDATE, SIN_QTY) " &
                                              "SELECT @id, ID, IT_CODE, ITC_BATCHNO, ITD_EXPDATE, STN_BAL FROM STOCK WHERE PUC_SLNO = @slno AND STN_BAL > 0",
                                          "@id", issueId, "@slno", slno)
                        DataStore.Execute(tx, "UPDATE STOCK SET STN_BAL = 0 WHERE PUC_SLNO = @slno", "@slno", slno)
                        Return "True"
                    End Function)
            Catch ex As Exception
                Call New GenFunction().AddToLogFile("PharmacyStoreBLL.ConvertToIssue : " & ex.Message, ex)
                Return "False"
            End Try
        End Function

        ''' <summary>Stores the labels as a printing list; returns its id, or "" when there is nothing to print.</summary>
        Public Function ReservePrintingItems(ByVal items As List(Of BarcodePrintingItems), ByVal userCode As String) As String
            If items Is Nothing OrElse items.Count = 0 Then Return ""
            Return DataStore.InTransaction(
                Function(tx)
                    DataStore.Execute(tx, "INSERT INTO BARCODEPRINT (US_CODE, PRINTDATE) VALUES (@us, @now)", "@us", Trim(userCode), "@now", Now)
                    Dim printId As String = CStr(DataStore.Scalar(tx, "SELECT last_insert_rowid()"))
                    For Each label As BarcodePrintingItems In items
                        DataStore.Execute(tx,
                            "INSERT INTO BARCODEPRINTITEM (PRINT_ID, Barcode, Batch, DocType, ExpiryDate, ReceivedDate, GeneratedTime, ItemCode, MRP, " &
                            "OrgMRP, PurchaseRate, NoOfCopies, SupplierCode) VALUES (@id, @barcode, @batch, @doctype, @exp, @received, @generated, " &
                            "@it, @mrp, @orgmrp, @rate, @copies, @su)",
                            "@id", printId, "@barcode", Trim(label.Barcode), "@batch", Trim(label.Batch), "@doctype", Trim(label.DocType),
                            "@exp", label.ExpiryDate, "@received", label.ReceivedDate, "@generated", label.GeneratedTime, "@it", Trim(label.ItemCode),
                            "@mrp", label.MRP, "@orgmrp", label.OrgMRP, "@rate", label.PurchaseRate, "@copies", label.NoOfCopies,
                            "@su", Trim(label.SupplierCode))
                    Next
                    Return printId
                End Function)
        End Function

#End Region

        ''' <summary>A LIKE pattern for "contains text", its wildcards escaped with \.</summary>
        Private Shared Function Contains(ByVal text As String) As String
            Return "%" & Trim(text).Replace("\", "\\").Replace("%", "\%").Replace("_", "\_") & "%"
        End Function

        ''' <summary>The page doubles quotes for SQL text; parameters take the text as typed.</summary>
        Private Shared Function Unquote(ByVal text As String) As String
            Return Trim(text).Replace("''", "'")
        End Function

        ''' <summary>Placeholders "@k0, @k1, ..." for the keys of a list ("a,b", "a, b" or "a~b"), their values added to args.</summary>
        Private Shared Function InList(ByVal keys As String, ByVal args As List(Of Object)) As String
            Dim names As New List(Of String)
            For Each key As String In If(keys, "").Split(","c, "~"c)
                If Trim(key) <> "" Then
                    names.Add("@k" & names.Count)
                    args.Add(names(names.Count - 1))
                    args.Add(Trim(key))
                End If
            Next
            Return If(names.Count = 0, "NULL", String.Join(", ", names))
        End Function

    End Class

End Namespace
