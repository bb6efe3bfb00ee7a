Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization

Partial Public Class ElneNor
    Implements IDisposable

#Region "Credit Card Advanced Fraud Detection"
    ''' <summary>
    ''' Sends the 245 current feature fields as one row to the scoring service and returns its
    ''' score, rounded to four places, as a boxed Double, or -1 when the call, the reply's parsing
    ''' or the range check fails. Analyze fills Feature133 to Feature136 just before calling this,
    ''' passes the key and address it read from the configuration, and turns the returned Object
    ''' into text with CDbl and the invariant culture.
    ''' </summary>
    Private Function RequestScore(ByVal apiKey As String, ByVal requestUri As String) As Object
        Try

            ' New String(244) gives indexes 0 to 244, 245 slots, one per column name below: 133
            ' written names plus 112 decoded ones, matched by position, so a field moved here must
            ' move in ColumnNames too, or the service reads each value under the wrong name.
            Dim inputSchema As String() = New String(244) {}
            ' Boolean fields go through -If(x, 1, 0): True gives 1, negated to "-1", and False
            ' gives "0", the Visual Basic numeric form of True, whereas CStr on a Boolean would
            ' give "True" or "False".
            inputSchema(0) = (-If(cc_type, 1, 0)).ToString()
            inputSchema(1) = CStr(CC_Mask)
            inputSchema(2) = (-If(ccbin, 1, 0)).ToString()
            inputSchema(3) = (-If(payment_source, 1, 0)).ToString()
            inputSchema(4) = (-If(is_prepaid, 1, 0)).ToString()
            inputSchema(5) = (-If(cc_exp, 1, 0)).ToString()
            inputSchema(6) = (-If(cc_geo, 1, 0)).ToString()
            inputSchema(7) = (-If(cc_issuer_name, 1, 0)).ToString()
            inputSchema(8) = (-If(uid_created_utc, 1, 0)).ToString()
            inputSchema(9) = (-If(Email, 1, 0)).ToString()
            inputSchema(10) = (-If(First_name, 1, 0)).ToString()
            inputSchema(11) = (-If(Last_name, 1, 0)).ToString()
            inputSchema(12) = (-If(bill_street1, 1, 0)).ToString()
            inputSchema(13) = (-If(bill_street2, 1, 0)).ToString()
            inputSchema(14) = (-If(bill_city, 1, 0)).ToString()
            inputSchema(15) = (-If(bill_state, 1, 0)).ToString()
            ' Fields from here on are converted with CStr, which gives "True" or "False" for a
            ' Boolean and the number's text in the current culture for a numeric value.
            inputSchema(16) = CStr(bill_country_code)
            inputSchema(17) = CStr(Bill_zip_code)
            inputSchema(18) = CStr(ship_geo_latitude)
            inputSchema(19) = CStr(ship_geo_longitude)
            inputSchema(20) = CStr(ship_street1)
            inputSchema(21) = CStr(ship_street2)
            inputSchema(22) = CStr(ship_city)
            inputSchema(23) = CStr(ship_state)
            inputSchema(24) = CStr(ship_country_code)
            inputSchema(25) = CStr(ship_zip_code)
            inputSchema(26) = CStr(hob_utc)
            inputSchema(27) = CStr(true_ip)
            inputSchema(28) = CStr(ip_geo_latitude)
            inputSchema(29) = CStr(ip_geo_longitude)
            inputSchema(30) = CStr(is_proxy_ip)
            inputSchema(31) = CStr(ars_result)
            inputSchema(32) = CStr(ars_score)
            inputSchema(33) = CStr(auth_state)
            inputSchema(34) = CStr(User_seconds_on_page)
            ' is_postback is stored as it stands, with no explicit conversion.
            inputSchema(35) = is_postback
            inputSchema(36) = CStr(avs_result)
            inputSchema(37) = CStr(cvv_result)
            inputSchema(38) = CStr(cvv_bin_check)
            inputSchema(39) = CStr(ruleset_triggered)
            inputSchema(40) = CStr(user_agent)
            inputSchema(41) = CStr(txn_type)
            inputSchema(42) = (-If(ars_version, 1, 0)).ToString()
            inputSchema(43) = (-If(order_amount, 1, 0)).ToString()
            inputSchema(44) = (-If(order_currency, 1, 0)).ToString()
            inputSchema(45) = (-If(processor_txn_id, 1, 0)).ToString()
            inputSchema(46) = (-If(client_txn_id, 1, 0)).ToString()
            inputSchema(47) = (-If(decision_result, 1, 0)).ToString()
            inputSchema(48) = (-If(order_screen_res_h, 1, 0)).ToString()
            inputSchema(49) = (-If(order_screen_res_w, 1, 0)).ToString()
            inputSchema(50) = (-If(is_international_bank, 1, 0)).ToString()
            inputSchema(51) = (-If(browser_chrome, 1, 0)).ToString()
            inputSchema(52) = (-If(browser_chrome_w, 1, 0)).ToString()
            inputSchema(53) = (-If(browser_firefox, 1, 0)).ToString()
            inputSchema(54) = (-If(browser_firefox_w, 1, 0)).ToString()
            inputSchema(55) = CStr(browser_ie)
            inputSchema(56) = CStr(browser_ie_w)
            inputSchema(57) = CStr(browser_opera)
            inputSchema(58) = CStr(browser_opera_w)
            inputSchema(59) = CStr(browser_safari)
            inputSchema(60) = CStr(browser_safari_w)
            inputSchema(61) = CStr(os_linux)
            inputSchema(62) = CStr(os_windows)
            inputSchema(63) = CStr(os_mac)
            inputSchema(64) = CStr(os_ios)
            inputSchema(65) = CStr(os_android)
            inputSchema(66) = CStr(os_windows_phone)
            inputSchema(67) = CStr(os_blackberry)
            inputSchema(68) = CStr(is_free_email)
            inputSchema(69) = CStr(order_item_count)
            inputSchema(70) = CStr(ip_distance_bill)
            inputSchema(71) = CStr(ship_distance_billg)
            inputSchema(72) = CStr(is_lang_mismatch)
            inputSchema(73) = CStr(is_ship_forward)
            inputSchema(74) = CStr(is_bill_ship_same)
            inputSchema(75) = CStr(cc_auth_last_24h)
            inputSchema(76) = CStr(cc_key_score)
            inputSchema(77) = CStr(cc_key_and_shipr_score)
            inputSchema(78) = CStr(cc_key_and_email_score)
            inputSchema(79) = CStr(cc_key_and_shipa_score)
            inputSchema(80) = CStr(chargeback_last_240h)
            inputSchema(81) = CStr(email_bill_score)
            inputSchema(82) = CStr(email_ship_score)
            inputSchema(83) = CStr(ship_addr_score)
            inputSchema(84) = CStr(bill_ship_score)
            inputSchema(85) = CStr(ip_usage_count_1h)
            inputSchema(86) = CStr(ip_usage_count_24h)
            inputSchema(87) = CStr(ip_usage_count_1d)
            inputSchema(88) = CStr(ip_usage_count_7d)
            inputSchema(89) = CStr(ip_usage_count_14d)
            inputSchema(90) = CStr(ip_is_tor)
            inputSchema(91) = CStr(ip_profiling_connection_speed_kbps)
            inputSchema(92) = CStr(ip_guess_connection_type)
            inputSchema(93) = CStr(ip_domain)
            inputSchema(94) = CStr(ip_isp)
            inputSchema(95) = CStr(ip_organization)
            inputSchema(96) = CStr(im_carrier_name)
            inputSchema(97) = CStr(im_network_name)
            inputSchema(98) = CStr(im_bin_number)
            inputSchema(99) = CStr(im_supports_3dss)
            inputSchema(100) = CStr(im_credit_available)
            inputSchema(101) = CStr(num_denied_items)
            inputSchema(102) = CStr(is_risky_category)
            inputSchema(103) = CStr(is_weltarix_high_risk_cntry)
            inputSchema(104) = CStr(IsPayPalBuyer)
            inputSchema(105) = CStr(UserLoginSuccess_Last24h)
            inputSchema(106) = CStr(UserTotalLogin_Last14d)
            inputSchema(107) = CStr(UserTotalOrderSpend_Last360d)
            inputSchema(108) = CStr(UserTotalOrderCount_Last360d)
            inputSchema(109) = CStr(PayPalIdentityConfirmed)
            inputSchema(110) = CStr(DeviceCookieBasedAcctLinkCount_Last15m)
            inputSchema(111) = CStr(DeviceCookieBasedAcctLinkCount_Last24h)
            inputSchema(112) = CStr(DeviceLoginSuccess_Last1h)
            inputSchema(113) = CStr(IsPrepop)
            inputSchema(114) = CStr(ShippingAddressMatch)
            inputSchema(115) = CStr(ShipperAcceptanceAddressMatch)
            inputSchema(116) = CStr(is_verifone_device)
            inputSchema(117) = CStr(AppID)
            inputSchema(118) = CStr(PayPalAcctAge)
            inputSchema(119) = CStr(PayPalAcctAddedACH_Last30D)
            inputSchema(120) = CStr(is_bb_shipr_lastname_mismatch)
            inputSchema(121) = CStr(order_item_digital_count)
            inputSchema(122) = CStr(order_item_physical_count)
            inputSchema(123) = CStr(order_item_max_days_eta)
            inputSchema(124) = CStr(order_item_min_days_eta)
            inputSchema(125) = CStr(is_ship_pobox)
            inputSchema(126) = CStr(num_bb_shipr_addrs)
            inputSchema(127) = CStr(num_bb_shipr_names)
            inputSchema(128) = CStr(num_aev_shipfrom_accounts)
            inputSchema(129) = CStr(num_aev_shipr_accounts)
            inputSchema(130) = CStr(is_bb_postal_cntry_mismatch)
            inputSchema(131) = CStr(ip_usage_count_30m)
            inputSchema(132) = CStr(is_bb_high_risk_addr)
            ' Slots 133 to 136 carry what Analyze has just measured for the file: its byte length,
            ' its Shannon entropy in bits per byte rounded to four places, 1 when it starts with
            ' the bytes 4D 5A, and the share of printable bytes (tab, LF and CR included), rounded
            ' to four places; Analyze zeroes them first, so an unreadable file sends four zeros.
            inputSchema(133) = CStr(Feature133)
            inputSchema(134) = CStr(Feature134)
            inputSchema(135) = CStr(Feature135)
            inputSchema(136) = CStr(Feature136)
            ' Slots 137 onward take the remaining Feature fields as they stand when the call is
            ' made, each in the column whose position equals its number.
            inputSchema(137) = CStr(Feature137)
            inputSchema(138) = CStr(Feature138)
            inputSchema(139) = CStr(Feature139)
            inputSchema(140) = CStr(Feature140)
            inputSchema(141) = CStr(Feature141)
            inputSchema(142) = CStr(Feature142)
            inputSchema(143) = CStr(Feature143)
            inputSchema(144) = CStr(Feature144)
            inputSchema(145) = CStr(Feature145)
            inputSchema(146) = CStr(Feature146)
            inputSchema(147) = CStr(Feature147)
            inputSchema(148) = CStr(Feature148)
            inputSchema(149) = CStr(Feature149)
            inputSchema(150) = CStr(Feature150)
            inputSchema(151) = CStr(Feature151)
            inputSchema(152) = CStr(Feature152)
            inputSchema(153) = CStr(Feature153)
            inputSchema(154) = CStr(Feature154)
            inputSchema(155) = CStr(Feature155)
            inputSchema(156) = CStr(Feature156)
            inputSchema(157) = CStr(Feature157)
            inputSchema(158) = CStr(Feature158)
            inputSchema(159) = CStr(Feature159)
            inputSchema(160) = CStr(Feature160)
            inputSchema(161) = CStr(Feature161)
            inputSchema(162) = CStr(Feature162)
            inputSchema(163) = CStr(Feature163)
            inputSchema(164) = CStr(Feature164)
            inputSchema(165) = CStr(Feature165)
            inputSchema(166) = CStr(Feature166)
            inputSchema(167) = CStr(Feature167)
            inputSchema(168) = CStr(Feature168)
            inputSchema(169) = CStr(Feature169)
            inputSchema(170) = CStr(Feature170)
            inputSchema(171) = CStr(Feature171)
            inputSchema(172) = CStr(Feature172)
            inputSchema(173) = CStr(Feature173)
            inputSchema(174) = CStr(Feature174)
            inputSchema(175) = CStr(Feature175)
            inputSchema(176) = CStr(Feature176)
            inputSchema(177) = CStr(Feature177)
            inputSchema(178) = CStr(Feature178)
            inputSchema(179) = CStr(Feature179)
            inputSchema(180) = CStr(Feature180)
            inputSchema(181) = CStr(Feature181)
            inputSchema(182) = CStr(Feature182)
            inputSchema(183) = CStr(Feature183)
            inputSchema(184) = CStr(Feature184)
            inputSchema(185) = CStr(Feature185)
            inputSchema(186) = CStr(Feature186)
            inputSchema(187) = CStr(Feature187)
            inputSchema(188) = CStr(Feature188)
            inputSchema(189) = CStr(Feature189)
            inputSchema(190) = CStr(Feature190)
            inputSchema(191) = CStr(Feature191)
            inputSchema(192) = CStr(Feature192)
            inputSchema(193) = CStr(Feature193)
            inputSchema(194) = CStr(Feature194)
            inputSchema(195) = CStr(Feature195)
            inputSchema(196) = CStr(Feature196)
            inputSchema(197) = CStr(Feature197)
            inputSchema(198) = CStr(Feature198)
            inputSchema(199) = CStr(Feature199)
            inputSchema(200) = CStr(Feature200)
            inputSchema(201) = CStr(Feature201)
            inputSchema(202) = CStr(Feature202)
            inputSchema(203) = CStr(Feature203)
            inputSchema(204) = CStr(Feature204)
            inputSchema(205) = CStr(Feature205)
            inputSchema(206) = CStr(Feature206)
            inputSchema(207) = CStr(Feature207)
            inputSchema(208) = CStr(Feature208)
            inputSchema(209) = CStr(Feature209)
            inputSchema(210) = CStr(Feature210)
            inputSchema(211) = CStr(Feature211)
            inputSchema(212) = CStr(Feature212)
            ' Feature213 goes in without an explicit CStr; Feature222 and Feature243 do the same.
            inputSchema(213) = Feature213
            inputSchema(214) = CStr(Feature214)
            inputSchema(215) = CStr(Feature215)
            ' Feature216 to Feature219, and Feature242 below, are sent as "-1" or "0" like the
            ' boolean fields at the start.
            inputSchema(216) = (-If(Feature216, 1, 0)).ToString()
            inputSchema(217) = (-If(Feature217, 1, 0)).ToString()
            inputSchema(218) = (-If(Feature218, 1, 0)).ToString()
            inputSchema(219) = (-If(Feature219, 1, 0)).ToString()
            inputSchema(220) = CStr(Feature220)
            inputSchema(221) = CStr(Feature221)
            inputSchema(222) = Feature222
            inputSchema(223) = CStr(Feature223)
            inputSchema(224) = CStr(Feature224)
            inputSchema(225) = CStr(Feature225)
            inputSchema(226) = CStr(Feature226)
            inputSchema(227) = CStr(Feature227)
            inputSchema(228) = CStr(Feature228)
            inputSchema(229) = CStr(Feature229)
            inputSchema(230) = CStr(Feature230)
            inputSchema(231) = CStr(Feature231)
            inputSchema(232) = CStr(Feature232)
            inputSchema(233) = CStr(Feature233)
            inputSchema(234) = CStr(Feature234)
            inputSchema(235) = CStr(Feature235)
            inputSchema(236) = CStr(Feature236)
            inputSchema(237) = CStr(Feature237)
            inputSchema(238) = CStr(Feature238)
            inputSchema(239) = CStr(Feature239)
            inputSchema(240) = CStr(Feature240)
            inputSchema(241) = CStr(Feature241)
            inputSchema(242) = (-If(Feature242, 1, 0)).ToString()
            inputSchema(243) = Feature243
            ' Slot 244 is the last of 245; a further feature needs both a larger array and one
            ' more column name at the same position.
            inputSchema(244) = CStr(Feature244)

            ' The service takes rows as a list; exactly one row is sent, so the reply is read from
            ' row 0.
            Dim inputs As New List(Of String())()
            inputs.Add(inputSchema)

            ' Inputs maps one input name, a decoded string, to a table whose ColumnNames and
            ' Values the serializer writes as JSON arrays in the order given here.
            Dim request As New ScoreRequest()
            ' The last 112 names are StringDecoder.Decode calls with indexes 0 to 8, and by
            ' position they label slots 133 to 244, that is Feature133 to Feature244.
            request.Inputs = New Dictionary(Of String, StringTable)() From {
                                {StringDecoder.Decode("", 4), New StringTable() With {
                                    .ColumnNames = New String() {"cc_type", "cc_mask", "cc_bin", "payment_source", "is_prepaid", "cc_exp", "cc_geo", "cc_issuer_name", "uid_created_utc", "email", "first_name", "last_name", "bill_street1", "bill_street2", "bill_city", "bill_state", "bill_country_code", "bill_zip_code", "ship_geo_latitude", "ship_geo_longitude", "ship_street1", "ship_street2", "ship_city", "ship_state", "ship_country_code", "ship_zip_code", "hob_utc", "true_ip", "true_ip_geo_latitude", "true_ip_geo_longitude", "is_proxy_ip", "ars_result", "ars_score", "auth_state", "user_seconds_on_page", "is_postback", "avs_result", "cvv_result", "cvv_bin_check", "ruleset_triggered", "user_agent", "txn_type", "ars_version", "order_amount", "order_currency", "processor_txn_id", "client_txn_id", "decision_result", "order_screen_res_h", "order_screen_res_w", "is_international_bank", "browser_chrome", "browser_chrome_w", "browser_firefox", "browser_firefox_w", "browser_ie", "browser_ie_w", "browser_opera", "browser_opera_w", "browser_safari", "browser_safari_w", "os_linux", "os_windows", "os_mac", "os_ios", "os_android", "os_windows_phone", "os_blackberry", "is_free_email", "order_item_count", "ip_distance_bill", "ship_distance_billg", "is_lang_mismatch", "is_ship_forward", "is_bill_ship_same", "cc_auth_last_24h", "cc_key_score", "cc_key_and_shipr_score", "cc_key_and_email_score", "cc_key_and_shipa_score", "chargeback_last_240h", "email_bill_score", "email_ship_score", "ship_addr_score", "bill_ship_score", "ip_usage_count_1h", "ip_usage_count_24h", "ip_usage_count_1d", "ip_usage_count_7d", "ip_usage_count_14d", "ip_is_tor", "ip_profiling_connection_speed_kbps", "ip_guess_connection_type", "ip_domain", "ip_isp", "ip_organization", "im_carrier_name", "im_network_name", "im_bin_number", "im_supports_3dss", "im_credit_available", "num_denied_items", "is_risky_category", "is_weltarix_high_risk_cntry", "IsPayPalBuyer", "UserLoginSuccess_Last24h", "UserTotalLogin_Last14d", "UserTotalOrderSpend_Last360d", "UserTotalOrderCount_Last360d", "PayPalIdentityConfirmed", "DeviceCookieBasedAcctLinkCount_Last15m", "DeviceCookieBasedAcctLinkCount_Last24h", "DeviceLoginSuccess_Last1h", "IsPrepop", "ShippingAddressMatch", "ShipperAcceptanceAddressMatch", "IsVerifoneDevice", "AppID", "PayPalAcctAge", "PayPalAcctAddedACH_Last30D", "is_bb_shipr_lastname_mismatch", "order_item_digital_count", "order_item_physical_count", "order_item_max_days_eta", "order_item_min_days_eta", "is_ship_pobox", "num_bb_shipr_addrs", "num_bb_shipr_names", "num_aev_shipfrom_accounts", "num_aev_shipr_accounts", "is_bb_postal_cntry_mismatch", "ip_usage_count_30m", "is_bb_high_risk_addr",
                                        StringDecoder.Decode("", 7), StringDecoder.Decode("", 3), StringDecoder.Decode("", 5), StringDecoder.Decode("", 8), StringDecoder.Decode("", 6), StringDecoder.Decode("", 8), StringDecoder.Decode("", 0), StringDecoder.Decode("", 1), StringDecoder.Decode("", 2), StringDecoder.Decode("", 5),
                                        StringDecoder.Decode("", 7), StringDecoder.Decode("", 2), StringDecoder.Decode("", 7), StringDecoder.Decode("", 3), StringDecoder.Decode("", 5), StringDecoder.Decode("", 2), StringDecoder.Decode("", 6), StringDecoder.Decode("", 8), StringDecoder.Decode("", 0), StringDecoder.Decode("", 0),
                                        StringDecoder.Decode("", 2), StringDecoder.Decode("", 8), StringDecoder.Decode("", 5), StringDecoder.Decode("", 2), StringDecoder.Decode("", 2), StringDecoder.Decode("", 8), StringDecoder.Decode("", 7), StringDecoder.Decode("", 5), StringDecoder.Decode("", 0), StringDecoder.Decode("", 8),
                                        StringDecoder.Decode("", 5), StringDecoder.Decode("", 8), StringDecoder.Decode("", 3), StringDecoder.Decode("", 8), StringDecoder.Decode("", 4), StringDecoder.Decode("", 0), StringDecoder.Decode("", 7), StringDecoder.Decode("", 2), StringDecoder.Decode("", 7), StringDecoder.Decode("", 1),
                                        StringDecoder.Decode("", 7), StringDecoder.Decode("", 6), StringDecoder.Decode("", 3), StringDecoder.Decode("", 3), StringDecoder.Decode("", 6), StringDecoder.Decode("", 7), StringDecoder.Decode("", 0), StringDecoder.Decode("", 0), StringDecoder.Decode("", 8), StringDecoder.Decode("", 0),
                                        StringDecoder.Decode("", 2), StringDecoder.Decode("", 2), StringDecoder.Decode("", 5), StringDecoder.Decode("", 0), StringDecoder.Decode("", 3), StringDecoder.Decode("", 8), StringDecoder.Decode("", 6), StringDecoder.Decode("", 3), StringDecoder.Decode("", 5), StringDecoder.Decode("", 6),
                                        StringDecoder.Decode("", 1), StringDecoder.Decode("", 3), StringDecoder.Decode("", 1), StringDecoder.Decode("", 2), StringDecoder.Decode("", 0), StringDecoder.Decode("", 8), StringDecoder.Decode("", 8), StringDecoder.Decode("", 7), StringDecoder.Decode("", 7), StringDecoder.Decode("", 4),
                                        StringDecoder.Decode("", 4), StringDecoder.Decode("", 3), StringDecoder.Decode("", 1), StringDecoder.Decode("", 7), StringDecoder.Decode("", 1), StringDecoder.Decode("", 4), StringDecoder.Decode("", 4), StringDecoder.Decode("", 2), StringDecoder.Decode("", 5), StringDecoder.Decode("", 4),
                                        StringDecoder.Decode("", 8), StringDecoder.Decode("", 6), StringDecoder.Decode("", 6), StringDecoder.Decode("", 8), StringDecoder.Decode("", 6), StringDecoder.Decode("", 3), StringDecoder.Decode("", 3), StringDecoder.Decode("", 2), StringDecoder.Decode("", 5), StringDecoder.Decode("", 5),
                                        StringDecoder.Decode("", 3), StringDecoder.Decode("", 4), StringDecoder.Decode("", 6), StringDecoder.Decode("", 0), StringDecoder.Decode("", 0), StringDecoder.Decode("", 3), StringDecoder.Decode("", 5), StringDecoder.Decode("", 1), StringDecoder.Decode("", 2), StringDecoder.Decode("", 7),
                                        StringDecoder.Decode("", 8), StringDecoder.Decode("", 2), StringDecoder.Decode("", 2), StringDecoder.Decode("", 4), StringDecoder.Decode("", 5), StringDecoder.Decode("", 8), StringDecoder.Decode("", 0), StringDecoder.Decode("", 6), StringDecoder.Decode("", 8), StringDecoder.Decode("", 7),
                                        StringDecoder.Decode("", 3), StringDecoder.Decode("", 4)},
                                    .Values = inputs
                                }
                            }}
            ' GlobalParameters carries a single entry, a decoded name with an empty string as its
            ' value.
            request.GlobalParameters = New Dictionary(Of String, String)() From {
                                {StringDecoder.Decode("", 6), ""}
                            }

            ' The same serializer writes the request here and reads the reply further down.
            Dim serializer As JavaScriptSerializer = New JavaScriptSerializer()
            Dim json As String = serializer.Serialize(request)

            ' WebRequest.Create throws on a Nothing or malformed address, which the general
            ' handler turns into -1; AppSettings yields Nothing for a key missing from the
            ' configuration.
            Dim httpRequest As HttpWebRequest = CType(WebRequest.Create(requestUri), HttpWebRequest)

            ' The scoring call is a POST whose body is the JSON built above.
            httpRequest.Method = "POST"
            ' The key is sent as a bearer token; a missing key leaves the header as just "Bearer
            ' ".
            httpRequest.Headers.Add("Authorization", "Bearer " + apiKey)
            Dim postMessage() As Byte = Encoding.UTF8.GetBytes(json)

            ' The JSON content type lets the service read the body as the request object.
            httpRequest.ContentType = "application/json"
            ' ContentLength counts the UTF-8 bytes of json, not its characters, and has to be set
            ' before GetRequestStream opens the body; an "é" in a value adds two bytes but only
            ' one character.
            httpRequest.ContentLength = postMessage.Length

            ' The request stream and the response are closed also when writing or reading fails.
            Using requestStream As Stream = httpRequest.GetRequestStream()
                ' The whole body goes out in one write of exactly ContentLength bytes, as
                ' HttpWebRequest expects.
                requestStream.Write(postMessage, 0, postMessage.Length)
            End Using


            ' GetResponse throws a WebException for an error status such as 401 or 500, so
            ' reaching the next line means a success reply.
            Dim response As HttpWebResponse = CType(httpRequest.GetResponse(), HttpWebResponse)
            Dim responseText As String
            ' Using closes the response even when reading throws, freeing the connection for later
            ' calls.
            Using response
                Dim responseStream As Stream = response.GetResponseStream()
                ' The whole body is read as UTF-8 text before anything is parsed.
                Dim streamReader As StreamReader = New StreamReader(responseStream, Encoding.UTF8)


                responseText = streamReader.ReadToEnd()


                ' Closing the reader also closes the response stream it wraps.
                streamReader.Close()
            End Using

            ' Deserializing to Object yields Dictionary(Of String, Object) for JSON objects and
            ' Object arrays for JSON arrays, which the late-bound lookups below index into.
            Dim oResults As Object = serializer.Deserialize(Of Object)(responseText)

            ' Walks four decoded keys into the reply, then the first row, then its item at index
            ' 246, and parses it with the invariant number format, so "0.97314" reads the same
            ' under any culture; a missing key, a shorter row or non-numeric text throws and ends
            ' in -1.
            Dim dblResult As Double = Double.Parse(CStr(oResults(StringDecoder.Decode("", 2))(StringDecoder.Decode("", 5))(StringDecoder.Decode("", 6))(StringDecoder.Decode("", 4))(0)(246)), System.Globalization.CultureInfo.InvariantCulture.NumberFormat)
            ' Rounding keeps four places: 0.97314 becomes 0.9731, and 1.00004 becomes 1, which
            ' then passes the range check.
            Dim score As Double = Math.Round(dblResult, 4)
            ' Only scores from 0 to 1 inclusive are returned; -0.2 or 1.5 give -1, the same value
            ' as a failure, so callers can't tell the two apart.
            If score >= 0 AndAlso score <= 1 Then
                Return score
            Else
                Return -1
            End If
        Catch ex As WebException
            ' An error status comes with a response, which is closed.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            ' Every web failure, with or without a response, yields -1.
            Return -1
        Catch ex As Exception
            ' Any other failure, such as a Nothing address, a reply lacking the expected keys or a
            ' number that won't parse, also yields -1, so Analyze gets a score, never an
            ' exception, from here.
            Return -1
        End Try


    End Function


#End Region
End Class
