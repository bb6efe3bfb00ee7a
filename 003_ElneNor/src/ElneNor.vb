' Holds a large set of private values (card, billing, shipping, IP, device, browser, account and
' numbered features) next to a table name, and checks in SQL Server whether a row with a given
' string key and Long time already exists in that table. The one method, RecordExists, opens its
' own connection on each call, runs a SELECT against the table named by _tableName, and reports
' whether any row came back. None of the feature fields is read by that method, but _tableName
' must already hold a valid table name when it is called, or the query fails. Database errors
' reach the caller instead of being reported as a missing record.
#Region "Imports"

Imports System.Data.SqlClient

#End Region

Partial Public Class ElneNor
    Implements IDisposable

#Region "Properties"

    ''' <summary>
    ''' Read only by RecordExists, which places it between square brackets in the query text, so a
    ''' name with spaces or a reserved word still parses, but a name that itself contains a closing
    ''' bracket would break the statement.
    ''' </summary>
    Private _tableName As String   'Table Name

    ' The feature table that RequestScore sends, one field a column.
    Private cc_type As Boolean
    Private CC_Mask As Double
    Private ccbin As Boolean
    Private payment_source As Boolean
    Private is_prepaid As Boolean
    Private cc_exp As Boolean
    Private cc_geo As Boolean
    Private cc_issuer_name As Boolean
    Private uid_created_utc As Boolean
    Private Email As Boolean
    Private First_name As Boolean
    Private Last_name As Boolean
    Private bill_street1 As Boolean
    Private bill_street2 As Boolean
    Private bill_city As Boolean
    Private bill_state As Boolean
    Private bill_country_code As Double
    Private Bill_zip_code As Double
    Private ship_geo_latitude As Double
    Private ship_geo_longitude As Double
    Private ship_street1 As Double
    Private ship_street2 As Double
    Private ship_city As Double
    Private ship_state As Double
    Private ship_country_code As Double
    Private ship_zip_code As Double
    Private hob_utc As Double
    Private true_ip As Double
    Private ip_geo_latitude As Double
    Private ip_geo_longitude As Double
    Private is_proxy_ip As Double
    Private ars_result As Double
    Private ars_score As Double
    Private auth_state As Double
    Private User_seconds_on_page As Double
    Private is_postback As String
    Private avs_result As Double
    Private cvv_result As Double
    Private cvv_bin_check As Double
    Private ruleset_triggered As Double
    Private user_agent As Double
    Private txn_type As Double
    Private ars_version As Boolean
    Private order_amount As Boolean
    Private order_currency As Boolean
    Private processor_txn_id As Boolean
    Private client_txn_id As Boolean
    Private decision_result As Boolean
    Private order_screen_res_h As Boolean
    Private order_screen_res_w As Boolean
    Private is_international_bank As Boolean
    Private browser_chrome As Boolean
    Private browser_chrome_w As Boolean
    Private browser_firefox As Boolean
    Private browser_firefox_w As Boolean
    Private browser_ie As Double
    Private browser_ie_w As Double
    Private browser_opera As Double
    Private browser_opera_w As Double
    Private browser_safari As Double
    Private browser_safari_w As Double
    Private os_linux As Double
    Private os_windows As Double
    Private os_mac As Double
    Private os_ios As Double
    Private os_android As Double
    Private os_windows_phone As Double
    Private os_blackberry As Double
    Private is_free_email As Double
    Private order_item_count As Double
    Private ip_distance_bill As Double
    Private ship_distance_billg As Double
    Private is_lang_mismatch As Double
    Private is_ship_forward As Double
    Private is_bill_ship_same As Double
    Private cc_auth_last_24h As Double
    Private cc_key_score As Double
    Private cc_key_and_shipr_score As Double
    Private cc_key_and_email_score As Double
    Private cc_key_and_shipa_score As Double
    Private chargeback_last_240h As Double
    Private email_bill_score As Double
    Private email_ship_score As Double
    Private ship_addr_score As Double
    Private bill_ship_score As Double
    Private ip_usage_count_1h As Double
    Private ip_usage_count_24h As Double
    Private ip_usage_count_1d As Double
    Private ip_usage_count_7d As Double
    Private ip_usage_count_14d As Double
    Private ip_is_tor As Double
    Private ip_profiling_connection_speed_kbps As Double
    Private ip_guess_connection_type As Double
    Private ip_domain As Double
    Private ip_isp As Double
    Private ip_organization As Double
    Private im_carrier_name As Double
    Private im_network_name As Double
    Private im_bin_number As Double
    Private im_supports_3dss As Double
    Private im_credit_available As Double
    Private num_denied_items As Double
    Private is_risky_category As Double
    Private is_weltarix_high_risk_cntry As Double
    Private IsPayPalBuyer As Double
    Private UserLoginSuccess_Last24h As Double
    Private UserTotalLogin_Last14d As Double
    Private UserTotalOrderSpend_Last360d As Double
    Private UserTotalOrderCount_Last360d As Double
    Private PayPalIdentityConfirmed As Double
    Private DeviceCookieBasedAcctLinkCount_Last15m As Double
    Private DeviceCookieBasedAcctLinkCount_Last24h As Double
    Private DeviceLoginSuccess_Last1h As Double
    Private IsPrepop As Double
    Private ShippingAddressMatch As Double
    Private ShipperAcceptanceAddressMatch As Double
    Private is_verifone_device As Double
    Private AppID As Double
    Private PayPalAcctAge As Double
    Private PayPalAcctAddedACH_Last30D As Double
    Private is_bb_shipr_lastname_mismatch As Double
    Private order_item_digital_count As Double
    Private order_item_physical_count As Double
    Private order_item_max_days_eta As Double
    Private order_item_min_days_eta As Double
    Private is_ship_pobox As Double
    Private num_bb_shipr_addrs As Double
    Private num_bb_shipr_names As Double
    Private num_aev_shipfrom_accounts As Double
    Private num_aev_shipr_accounts As Double
    Private is_bb_postal_cntry_mismatch As Double
    Private ip_usage_count_30m As Double
    Private is_bb_high_risk_addr As Double
    ''' <summary>
    ''' Feature133 to Feature244 are 112 numbered fields whose types are not uniform: Feature213,
    ''' Feature222 and Feature243 are String, Feature216 to Feature219 and Feature242 are Boolean,
    ''' and the rest are Double, so code that fills them has to follow each declaration rather than
    ''' assume one type.
    ''' </summary>
    Private Feature133 As Double
    Private Feature134 As Double
    Private Feature135 As Double
    Private Feature136 As Double
    Private Feature137 As Double
    Private Feature138 As Double
    Private Feature139 As Double
    Private Feature140 As Double
    Private Feature141 As Double
    Private Feature142 As Double
    Private Feature143 As Double
    Private Feature144 As Double
    Private Feature145 As Double
    Private Feature146 As Double
    Private Feature147 As Double
    Private Feature148 As Double
    Private Feature149 As Double
    Private Feature150 As Double
    Private Feature151 As Double
    Private Feature152 As Double
    Private Feature153 As Double
    Private Feature154 As Double
    Private Feature155 As Double
    Private Feature156 As Double
    Private Feature157 As Double
    Private Feature158 As Double
    Private Feature159 As Double
    Private Feature160 As Double
    Private Feature161 As Double
    Private Feature162 As Double
    Private Feature163 As Double
    Private Feature164 As Double
    Private Feature165 As Double
    Private Feature166 As Double
    Private Feature167 As Double
    Private Feature168 As Double
    Private Feature169 As Double
    Private Feature170 As Double
    Private Feature171 As Double
    Private Feature172 As Double
    Private Feature173 As Double
    Private Feature174 As Double
    Private Feature175 As Double
    Private Feature176 As Double
    Private Feature177 As Double
    Private Feature178 As Double
    Private Feature179 As Double
    Private Feature180 As Double
    Private Feature181 As Double
    Private Feature182 As Double
    Private Feature183 As Double
    Private Feature184 As Double
    Private Feature185 As Double
    Private Feature186 As Double
    Private Feature187 As Double
    Private Feature188 As Double
    Private Feature189 As Double
    Private Feature190 As Double
    Private Feature191 As Double
    Private Feature192 As Double
    Private Feature193 As Double
    Private Feature194 As Double
    Private Feature195 As Double
    Private Feature196 As Double
    Private Feature197 As Double
    Private Feature198 As Double
    Private Feature199 As Double
    Private Feature200 As Double
    Private Feature201 As Double
    Private Feature202 As Double
    Private Feature203 As Double
    Private Feature204 As Double
    Private Feature205 As Double
    Private Feature206 As Double
    Private Feature207 As Double
    Private Feature208 As Double
    Private Feature209 As Double
    Private Feature210 As Double
    Private Feature211 As Double
    Private Feature212 As Double
    Private Feature213 As String
    Private Feature214 As Double
    Private Feature215 As Double
    Private Feature216 As Boolean
    Private Feature217 As Boolean
    Private Feature218 As Boolean
    Private Feature219 As Boolean
    Private Feature220 As Double
    Private Feature221 As Double
    Private Feature222 As String
    Private Feature223 As Double
    Private Feature224 As Double
    Private Feature225 As Double
    Private Feature226 As Double
    Private Feature227 As Double
    Private Feature228 As Double
    Private Feature229 As Double
    Private Feature230 As Double
    Private Feature231 As Double
    Private Feature232 As Double
    Private Feature233 As Double
    Private Feature234 As Double
    Private Feature235 As Double
    Private Feature236 As Double
    Private Feature237 As Double
    Private Feature238 As Double
    Private Feature239 As Double
    Private Feature240 As Double
    Private Feature241 As Double
    Private Feature242 As Boolean
    Private Feature243 As String
    Private Feature244 As Double

#End Region

#Region "Methods"


#Region "CheckKeyExistence"
    ''' <summary>
    ''' Returns True when at least one row has Key1 equal to key and Time equal to time, and False
    ''' when none does; several matching rows still give True, so duplicates count as a single hit.
    ''' For example, key "A" with time 5 and two matching rows gives True, while the same key with
    ''' time 6 and no matching row gives False.
    ''' </summary>
    Private Function RecordExists(key As String, time As Long) As Boolean
        ' The Catch only rethrows; a bare Throw keeps the original stack trace, so the caller sees
        ' the real SqlException from Open or ExecuteReader.
        Try
            ' Both branches below assign this again, so the False here only covers the path where
            ' an exception leaves the method early.
            Dim exists As Boolean = False
            ' The Using block disposes both the command and the connection even when Open or
            ' ExecuteReader throws, so a failed call does not hold a pooled connection open.
            Using connection As New SqlConnection(StringDecoder.Decode("", 3)),
                 command As New SqlCommand("SELECT * FROM [" + _tableName + "] WHERE Key1=@Key1 AND Time=@Time", connection)
                ' The connection has to be open before ExecuteReader, which throws an
                ' InvalidOperationException on a closed connection.
                connection.Open()
                ' AddWithValue takes the SQL type from the .NET value, so the String key is sent
                ' as nvarchar and, on the next line, the Long time as bigint, and the comparison
                ' with the columns uses those types.
                command.Parameters.AddWithValue("@Key1", key)
                command.Parameters.AddWithValue("@Time", time)
                ' The reader is not in the Using list, so it is closed by hand further down; if an
                ' exception occurs before that, disposing the connection at the end of the Using
                ' block closes it.
                Dim reader As SqlDataReader = command.ExecuteReader()
                ' HasRows reports whether the result has at least one row without moving through
                ' any of them, so no column is read.
                If reader.HasRows Then
                    exists = True
                Else
                    exists = False
                End If
                ' Closing here, before End Using, releases the reader before the connection is
                ' disposed.
                reader.Close()
            End Using
            ' Returned after End Using, so the connection is already disposed by the time the
            ' caller gets the result.
            Return exists
        Catch ex As Exception
            ' A failed connection or query throws: it is no missing record.
            Throw
        End Try
    End Function
#End Region


#End Region

End Class
