Imports System.Configuration
Imports Cylaza.Sysatro.CAS.Domain
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>The laundry data layer: uniform issue/return documents, their numbering, masters and cancellation, in PostgreSQL.</summary>
    Public Class LaundryBLL

        ''' <summary>
        ''' Each call opens its own connection from the "Laundry" connection string, and the caller
        ''' closes it through Using, so no connection is shared between methods.
        ''' </summary>
        Private Shared Function Connect() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Laundry").ConnectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>A command whose values are given in pairs of name and value; Nothing is sent as NULL.</summary>
        Private Shared Function NewCommand(ByVal sql As String, ByVal con As NpgsqlConnection, ByVal tran As NpgsqlTransaction, ByVal nameValues As Object()) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, con, tran)
            ' Names sit at even indexes and each value at the odd index after it, so {"serial", 8,
            ' "user", "X"} adds @serial = 8 and @user = "X"; the placeholders in the SQL must use
            ' these same names.
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                ' Only a Nothing value becomes DBNull; a boxed zero or an empty string is sent as
                ' it is.
                cmd.Parameters.AddWithValue(CStr(nameValues(i)), If(nameValues(i + 1), DBNull.Value))
            Next
            Return cmd
        End Function

        Private Shared Function GetTable(ByVal sql As String, ParamArray nameValues As Object()) As DataTable
            ' Load reads every row before the Using disposes the reader, command and connection
            ' together, so the returned table is detached from the database.
            Using con = Connect(), cmd = NewCommand(sql, con, Nothing, nameValues), reader = cmd.ExecuteReader()
                Dim tbl As New DataTable
                tbl.Load(reader)
                Return tbl
            End Using
        End Function

        ''' <summary>The next free number of the document type; it is taken only when a document is saved under it.</summary>
        Public Function GetNextDocNoUnfrmIssueReturn(ByVal docType As Integer) As Integer
            ' The scalar subquery always yields exactly one row: with no counter row for the type,
            ' COALESCE gives 0 and the result is 1; with last_no 41 it is 42. Reading the number
            ' reserves nothing, because only SaveLLuniformIssueReturnVendor moves the counter.
            Dim tbl = GetTable("SELECT COALESCE((SELECT last_no FROM ll_doc_number WHERE doc_type = @type), 0) + 1", "type", docType)
            Return CInt(tbl.Rows(0)(0))
        End Function

        ''' <summary>Saves header and lines in one transaction. A document saved before under the same number takes the new header values and lines; its entry time and cancellation stay.</summary>
        Public Function SaveLLuniformIssueReturnVendor(ByVal header As LLuniformIssueReturnVendorDtoHDR) As Boolean
            Try
                ' Disposing the transaction before Commit rolls back every statement in it, so a
                ' failing line insert changes neither the header nor the old lines.
                Using con = Connect(), tran = con.BeginTransaction()
                    ' The upsert keys on uirvn_serial, and its update list leaves out the entry
                    ' time and the cancellation columns, which is how those survive a re-save. The
                    ' old lines are deleted next, so the inserts below replace them wholesale. The
                    ' counter row of doc_type 5 is set with GREATEST: with last_no 7, saving 8
                    ' makes it 8 and the next number 9, while re-saving 3 leaves it at 7.
                    Using cmd = NewCommand("INSERT INTO ll_uniform_irv_hdr (uirvn_serial, uirvn_reference_no, uirvd_refdate, uirvc_vendor_code, uirvc_remarks, uirvc_user, uirvc_mh_code, uirvd_entry_time) " &
                        "VALUES (@serial, @refno, @refdate, @vendor, @remarks, @user, @mhcode, now()) ON CONFLICT (uirvn_serial) DO UPDATE SET uirvn_reference_no = @refno, " &
                        "uirvd_refdate = @refdate, uirvc_vendor_code = @vendor, uirvc_remarks = @remarks, uirvc_user = @user, uirvc_mh_code = @mhcode;" &
                        "DELETE FROM ll_uniform_irv_dtl WHERE uirvn_serial = @serial;" &
                        "INSERT INTO ll_doc_number (doc_type, last_no) VALUES (5, @serial) " &
                        "ON CONFLICT (doc_type) DO UPDATE SET last_no = GREATEST(ll_doc_number.last_no, EXCLUDED.last_no)", con, tran,
                        {"serial", header.SerialNo, "refno", header.ReferenceNo, "refdate", header.ReferenceDate.Date, "vendor", header.Vendor,
                         "remarks", header.Remarks, "user", header.User, "mhcode", header.MhCode})
                        cmd.ExecuteNonQuery()
                    End Using
                    ' Each line is inserted under its own SerialNo, which must equal the header's
                    ' or GetDtlsSearchResult will not find it. An empty list stores a header with
                    ' no lines.
                    For Each line In header.ItemList
                        Using cmd = NewCommand("INSERT INTO ll_uniform_irv_dtl (uirvn_serial, uirvn_listing_no, uirvc_item_code, uirvn_issued_qty, uirvn_returned_qty, uirvc_vendor_code, uirvc_mh_code, " &
                            "uirvc_for_wash, uirvn_wash_rate, uirvc_for_iron, uirvn_iron_rate, uirvn_wash_amount, uirvn_iron_amount, uirvn_total_amount, uirvc_trans_type) " &
                            "VALUES (@serial, @listing, @item, @issued, @returned, @vendor, @mhcode, @forwash, @washrate, @foriron, @ironrate, @washamount, @ironamount, @total, @type)", con, tran,
                            {"serial", line.SerialNo, "listing", line.ListingNo, "item", line.Item, "issued", line.IssuedQty, "returned", line.ReturnedQty,
                             "vendor", line.Vendor, "mhcode", line.MhCode, "forwash", line.ForWash, "washrate", line.WashRate, "foriron", line.ForIron,
                             "ironrate", line.IronRate, "washamount", line.WashAmount, "ironamount", line.IronAmount, "total", line.TotalAmount, "type", line.TransType})
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    tran.Commit()
                End Using
                Return True
            Catch ex As Exception
                ' Any failure, including one on opening the connection, is logged under the
                ' header's user with an empty screen name. It is then reported as False instead of
                ' being thrown.
                Dim objGenFun As New GenFunction
                objGenFun.AddToLogFile("Method : SaveLLuniformIssueReturnVendor , Exception: " + ex.Message, ex, header.User, "")
                Return False
            End Try
        End Function

        ''' <summary>The header of a document with its vendor's name; an empty table when there is none. Source names the page's document table.</summary>
        Public Function GetHeaderSearchResult(ByVal docNo As Integer, ByVal source As String) As DataTable
            ' The aliases are quoted so they keep their case, which PostgreSQL would otherwise
            ' fold to lower case, and readers look columns up by these exact names. Because of the
            ' inner join, a header whose vendor code has no ll_vendor row also gives an empty
            ' table.
            Return GetTable("SELECT h.uirvn_serial AS ""UIRVN_SERIAL"", h.uirvd_refdate AS ""UIRVD_REFDATE"", v.vendor_name AS ""VENDORNAME"", " &
                            "h.uirvc_vendor_code AS ""UIRVC_Vendor_CODE"", h.uirvc_remarks AS ""UIRVC_REMARKS"" " &
                            "FROM ll_uniform_irv_hdr h JOIN ll_vendor v ON v.vendor_code = h.uirvc_vendor_code WHERE h.uirvn_serial = @serial", "serial", docNo)
        End Function

        ''' <summary>The lines of a document with their items' names, in line order.</summary>
        Public Function GetDtlsSearchResult(ByVal docNo As Integer, ByVal source As String, Optional ByVal fromDate As Object = Nothing, Optional ByVal toDate As Object = Nothing) As DataTable
            ' The same inner-join rule applies here: a line whose item code has no ll_item row is
            ' left out.
            Return GetTable("SELECT d.uirvn_listing_no AS ""SLno"", d.uirvc_item_code AS ""ItemCode"", i.item_name AS ""ItemName"", d.uirvn_issued_qty AS ""IssuedQty"", " &
                            "d.uirvn_returned_qty AS ""ReturnedQty"", d.uirvc_for_wash AS ""ForWash"", d.uirvn_wash_rate AS ""WashRate"", d.uirvc_for_iron AS ""ForIron"", " &
                            "d.uirvn_iron_rate AS ""IroningRate"", d.uirvn_wash_amount AS ""WashAmount"", d.uirvn_iron_amount AS ""IronAmount"", " &
                            "d.uirvn_total_amount AS ""Totalmount"", d.uirvc_trans_type AS ""TransType"" " &
                            "FROM ll_uniform_irv_dtl d JOIN ll_item i ON i.item_code = d.uirvc_item_code WHERE d.uirvn_serial = @serial ORDER BY d.uirvn_listing_no", "serial", docNo)
        End Function

        ''' <summary>One row per document not cancelled; an empty date, vendor or doc no filters nothing. Nothing when no document matches.</summary>
        Public Function GetSearchGridUnifromIRVendor(ByVal refDate As Date, ByVal entryDate As Date, ByVal vendorName As String, ByVal docNo As Integer,
                                                     Optional ByVal fromDate As Object = Nothing, Optional ByVal toDate As Object = Nothing) As DataTable
            ' Joining the lines drops documents that have none, and COUNT(*) counts their lines.
            ' RateToBePaid sums the stored totals, while RateEligible prices every quantity at
            ' both rates: 3 issued at wash 12.50 and iron 5.00 is 52.50 eligible even when only
            ' washing was ticked and 37.50 was stored. A default Date is sent as NULL, and the
            ' ::date cast types that NULL so the IS NULL test passes. An empty vendor gives the
            ' pattern '%%', which matches every name, and docNo 0 drops that filter.
            Dim tbl = GetTable("SELECT h.uirvn_serial AS ""DocNo"", v.vendor_name AS ""VENDORNAME"", COUNT(*) AS ""NoOFitems"", SUM(d.uirvn_issued_qty) AS ""IssuedQty"", " &
                               "SUM(d.uirvn_returned_qty) AS ""ReturnedQty"", SUM(d.uirvn_total_amount) AS ""RateToBePaid"", " &
                               "SUM((d.uirvn_issued_qty + d.uirvn_returned_qty) * (d.uirvn_wash_rate + d.uirvn_iron_rate)) AS ""RateEligible"", " &
                               "MAX(d.uirvc_trans_type) AS ""TransType"", to_char(h.uirvd_refdate, 'DD/MM/YYYY') AS ""ReferenceDate"", " &
                               "to_char(h.uirvd_entry_time, 'DD/MM/YYYY') AS ""EntryDate"" " &
                               "FROM ll_uniform_irv_hdr h JOIN ll_vendor v ON v.vendor_code = h.uirvc_vendor_code JOIN ll_uniform_irv_dtl d ON d.uirvn_serial = h.uirvn_serial " &
                               "WHERE h.uirvc_cancelled = 'N' AND (@refdate::date IS NULL OR h.uirvd_refdate = @refdate::date) " &
                               "AND (@entrydate::date IS NULL OR h.uirvd_entry_time::date = @entrydate::date) AND v.vendor_name ILIKE '%' || @vendor || '%' " &
                               "AND (@docno = 0 OR h.uirvn_serial = @docno) " &
                               "GROUP BY h.uirvn_serial, v.vendor_name ORDER BY h.uirvn_serial",
                               "refdate", If(refDate = Nothing, Nothing, CObj(refDate.Date)), "entrydate", If(entryDate = Nothing, Nothing, CObj(entryDate.Date)),
                               "vendor", If(vendorName, ""), "docno", docNo)
            Return If(tbl.Rows.Count = 0, Nothing, tbl)
        End Function

        ''' <summary>The laundry parameter of the HO code: "N" means cancellation takes a free remark instead of a listed reason.</summary>
        Public Function LoadParameterForLaundry(ByVal hoCode As String) As String
            ' A Nothing HO code is sent as an empty string. An HO with no parameter row gets "",
            ' which differs from "N".
            Dim tbl = GetTable("SELECT cancel_from_master FROM ll_parameter WHERE ho_code = @ho", "ho", If(hoCode, ""))
            Return If(tbl.Rows.Count = 0, "", CStr(tbl.Rows(0)(0)))
        End Function

        ''' <summary>Vendors whose name holds the text, for the vendor boxes' suggestions.</summary>
        Public Function GetVendorList(ByVal text As String) As DataTable
            ' The match is a case-insensitive substring anywhere in the name, so an empty text
            ' matches every vendor.
            Return GetTable("SELECT vendor_code AS ""VENDORCODE"", vendor_name AS ""VENDORNAME"" FROM ll_vendor WHERE vendor_name ILIKE '%' || @text || '%' ORDER BY vendor_name", "text", text)
        End Function

        ''' <summary>Items whose name holds the text, with their wash and ironing rates, for the item box's suggestions.</summary>
        Public Function GetItemList(ByVal text As String) As DataTable
            ' The same substring match as GetVendorList. The rates come back with each item, and
            ' LaundryLookup passes them on as washRate and ironRate.
            Return GetTable("SELECT item_code AS ""ITEMCODE"", item_name AS ""ITEMNAME"", wash_rate AS ""WASHRATE"", iron_rate AS ""IRONRATE"" " &
                            "FROM ll_item WHERE item_name ILIKE '%' || @text || '%' ORDER BY item_name", "text", text)
        End Function

        ''' <summary>
        ''' Returns every cancellation reason, with no filter, ordered by code and under upper-case
        ''' column names.
        ''' </summary>
        Public Function LoadCancelationReasonForLaundry() As DataTable
            Return GetTable("SELECT rs_code AS ""RS_CODE"", rsc_desc AS ""RSC_DESC"" FROM ll_cancel_reason ORDER BY rs_code")
        End Function

        ''' <summary>Marks a saved document cancelled; False when there is no such document or it is cancelled already.</summary>
        Public Function CancelLaundryRequest(ByVal docNo As Integer, ByVal userCode As String, ByVal reason As String) As Boolean
            ' The cancelled = 'N' condition is what refuses a second cancel: the first call sets
            ' the flag, and a repeat matches no row and returns 0. The reason column stores a
            ' listed reason or a free remark as given.
            Using con = Connect(), cmd = NewCommand("UPDATE ll_uniform_irv_hdr SET uirvc_cancelled = 'Y', uirvc_cancel_user = @user, uirvc_cancel_reason = @reason, " &
                                                     "uirvd_cancel_time = now() WHERE uirvn_serial = @serial AND uirvc_cancelled = 'N'", con, Nothing,
                                                     {"user", userCode, "reason", reason, "serial", docNo})
                ' At most one row can match, because uirvn_serial is the conflict key of the
                ' header upsert.
                Return cmd.ExecuteNonQuery() = 1
            End Using
        End Function

    End Class

End Namespace
