' Converts SMS transport PDUs, held in the sms_tpdu structure, to and from a text form in which
' every byte is two uppercase hex digits, checking lengths along the way. sms_serialize writes a
' type byte and then the fields of the one sub-structure that the type selects. It hands
' addresses, timestamps, validity periods, coding settings and user data to private helpers.
' sms_deserialize reads the same layout back in the same order. Each reader receives the remaining
' text ByRef and cuts off what it consumed, so fields must be read in exactly the order they were
' written. Failures show a message box and return a nonzero code, usually -1.
Option Explicit On 
Imports System.Runtime.InteropServices

''' <summary>
''' Only sms_serialize, sms_deserialize and IsUCS2 are public functions; everything else here is a
''' private helper they call.
''' </summary>
Friend Module HexCoding
#Region "Constant value definitions"
#Region "TPDU type"
    ''' <summary>
    ''' These are the values of the first serialized byte. sms_deserialize clears &amp;H80 from that
    ''' byte and then rejects anything not listed from 1 to 6, so PDU_NOTDEFINED is also refused.
    ''' </summary>
    Public Const PDU_NOTDEFINED As Short = &H0
    Public Const PDU_DELIVER As Short = &H1
    Public Const PDU_DELIVER_REPORT As Short = &H2
    Public Const PDU_SUBMIT As Short = &H3
    Public Const PDU_SUBMIT_REPORT As Short = &H4
    Public Const PDU_STATUS_REPORT As Short = &H5
    Public Const PDU_COMMAND As Short = &H6
#End Region
#Region "tpdu flags"
    ''' <summary>
    ''' This mark is set on the type byte and on the flags byte to announce that one extra byte of
    ''' bit flags follows the flags byte.
    ''' </summary>
    Public Const SMS_TPDU_HAS_EXTRA_FLAGS As Short = &H80 ' Deliver_Flags
    ''' <summary>
    ''' A received flags byte is masked with this value so that only its lowest three bits are kept,
    ''' which also drops the &amp;H80 mark; &amp;H85 And &amp;H7 gives 5.
    ''' </summary>
    Public Const SMS_TPDU_HAS_EXTRA_FLAGS_RESET As Short = &H7 ' Deliver_Flags
    ''' <summary>
    ''' This bit in a submit PDU's extra byte says that a QoS byte follows. sms_serialize sets it
    ''' only when QoS is above zero.
    ''' </summary>
    Public Const SMS_BITS_TP_EXTRA_HAS_QOS As Short = &H1 ' Submit_Flags
    ' (these flags apply to Extra_Flags)
    Public Const SMS_BITS_TP_EXTRA_HAS_CHANNEL As Short = &H1 ' Status_Report_Flags
    ' (these flags apply to Extra_Flags)
    Public Const SMS_BITS_TP_EXTRA_HAS_REASON As Short = &H2 ' Status_Report_Flags
#End Region
#Region "tpdu status"
    ''' <summary>
    ''' These are values for sms_tpdu_st_report.status. sms_deserialize stores DELIVERED or FAILED
    ''' itself when a status report carries only a single status byte.
    ''' </summary>
    Public Const SMS_TPDU_STATUS_UNPROCESSED As Short = 0
    Public Const SMS_TPDU_STATUS_BUFFERED As Short = 1
    Public Const SMS_TPDU_STATUS_DELIVERED As Short = 2
    Public Const SMS_TPDU_STATUS_FAILED As Short = 3
#End Region
#Region "vp constants"
    Public Const SMS_VP_NONE As Integer = &H0
    Public Const SMS_VP_RELATIVE As Integer = &H10
    Public Const SMS_VP_ABSOLUTE As Integer = &H111
    ''' <summary>
    ''' Besides naming a validity type, this value is &amp;H100, and the deserializers use it as the
    ''' multiplier 256 when rebuilding a two-byte value from its high and low bytes.
    ''' </summary>
    Public Const SMS_VP_HHMMSS As Integer = &H100
#End Region
#Region "status report constants"
    ''' <summary>
    ''' The numbered codes run in blocks of 32: &amp;H00-&amp;H1F, &amp;H20-&amp;H3F and
    ''' &amp;H40-&amp;H5F. SMS_ST_TEMPORARY and SMS_ST_PERMANENT share their values with the first
    ''' codes of the second and third blocks.
    ''' </summary>
    Public Const SMS_ST_TEMPORARY As Short = &H20
    Public Const SMS_ST_PERMANENT As Short = &H40
    Public Const SMS_ST_TEMP_NRETRY As Short = &H60
    Public Const SMS_ST_ERROR As Short = &H30
    Public Const SMS_ST_RECEIVED As Short = &H0
    Public Const SMS_ST_FORWARDED As Short = &H1
    Public Const SMS_ST_REPLACED As Short = &H2
    Public Const SMS_ST_RESERVED1 As Short = &H3
    Public Const SMS_ST_RESERVED2 As Short = &H4
    Public Const SMS_ST_RESERVED3 As Short = &H5
    Public Const SMS_ST_RESERVED4 As Short = &H6
    Public Const SMS_ST_RESERVED5 As Short = &H7
    Public Const SMS_ST_RESERVED6 As Short = &H8
    Public Const SMS_ST_RESERVED7 As Short = &H9
    Public Const SMS_ST_RESERVED8 As Short = &HA
    Public Const SMS_ST_RESERVED9 As Short = &HB
    Public Const SMS_ST_RESERVED10 As Short = &HC
    Public Const SMS_ST_RESERVED11 As Short = &HD
    Public Const SMS_ST_RESERVED12 As Short = &HE
    Public Const SMS_ST_RESERVED13 As Short = &HF
    Public Const SMS_ST_TC_SC_SPECIFIC1 As Short = &H10
    Public Const SMS_ST_TC_SC_SPECIFIC2 As Short = &H11
    Public Const SMS_ST_TC_SC_SPECIFIC3 As Short = &H12
    Public Const SMS_ST_TC_SC_SPECIFIC4 As Short = &H13
    Public Const SMS_ST_TC_SC_SPECIFIC5 As Short = &H14
    Public Const SMS_ST_TC_SC_SPECIFIC6 As Short = &H15
    Public Const SMS_ST_TC_SC_SPECIFIC7 As Short = &H16
    Public Const SMS_ST_TC_SC_SPECIFIC8 As Short = &H17
    Public Const SMS_ST_TC_SC_SPECIFIC9 As Short = &H18
    Public Const SMS_ST_TC_SC_SPECIFIC10 As Short = &H19
    Public Const SMS_ST_TC_SC_SPECIFIC11 As Short = &H1A
    Public Const SMS_ST_TC_SC_SPECIFIC12 As Short = &H1B
    Public Const SMS_ST_TC_SC_SPECIFIC13 As Short = &H1C
    Public Const SMS_ST_TC_SC_SPECIFIC14 As Short = &H1D
    Public Const SMS_ST_TC_SC_SPECIFIC15 As Short = &H1E
    Public Const SMS_ST_TC_SC_SPECIFIC16 As Short = &H1F
    Public Const SMS_ST_CONGESTION As Short = &H20
    Public Const SMS_ST_SME_BUSY As Short = &H21
    Public Const SMS_ST_NO_SME_RESP As Short = &H22
    Public Const SMS_ST_REJECTED As Short = &H23
    Public Const SMS_ST_QOS_NAVAIL_T As Short = &H24
    Public Const SMS_ST_SME_ERROR As Short = &H25
    Public Const SMS_ST_RESERVED14 As Short = &H26
    Public Const SMS_ST_RESERVED15 As Short = &H27
    Public Const SMS_ST_RESERVED16 As Short = &H28
    Public Const SMS_ST_RESERVED17 As Short = &H29
    Public Const SMS_ST_RESERVED18 As Short = &H2A
    Public Const SMS_ST_RESERVED19 As Short = &H2B
    Public Const SMS_ST_RESERVED20 As Short = &H2C
    Public Const SMS_ST_RESERVED21 As Short = &H2D
    Public Const SMS_ST_RESERVED22 As Short = &H2E
    Public Const SMS_ST_RESERVED23 As Short = &H2F
    Public Const SMS_ST_TE_SC_SPECIFIC1 As Short = &H30
    Public Const SMS_ST_TE_SC_SPECIFIC2 As Short = &H31
    Public Const SMS_ST_TE_SC_SPECIFIC3 As Short = &H32
    Public Const SMS_ST_TE_SC_SPECIFIC4 As Short = &H33
    Public Const SMS_ST_TE_SC_SPECIFIC5 As Short = &H34
    Public Const SMS_ST_TE_SC_SPECIFIC6 As Short = &H35
    Public Const SMS_ST_TE_SC_SPECIFIC7 As Short = &H36
    Public Const SMS_ST_TE_SC_SPECIFIC8 As Short = &H37
    Public Const SMS_ST_TE_SC_SPECIFIC9 As Short = &H38
    Public Const SMS_ST_TE_SC_SPECIFIC10 As Short = &H39
    Public Const SMS_ST_TE_SC_SPECIFIC11 As Short = &H3A
    Public Const SMS_ST_TE_SC_SPECIFIC12 As Short = &H3B
    Public Const SMS_ST_TE_SC_SPECIFIC13 As Short = &H3C
    Public Const SMS_ST_TE_SC_SPECIFIC14 As Short = &H3D
    Public Const SMS_ST_TE_SC_SPECIFIC15 As Short = &H3E
    Public Const SMS_ST_TE_SC_SPECIFIC16 As Short = &H3F
    Public Const SMS_ST_RP_ERROR As Short = &H40
    Public Const SMS_ST_INCOMP_DEST As Short = &H41
    Public Const SMS_ST_SME_CONN_REJ As Short = &H42
    Public Const SMS_ST_NOBTAIN As Short = &H43
    Public Const SMS_ST_QOS_NAVAIL_P As Short = &H44
    Public Const SMS_ST_IW_NAVAIL As Short = &H45
    Public Const SMS_ST_VP_EXPIRED As Short = &H46
    Public Const SMS_ST_SME_DELETED As Short = &H47
    Public Const SMS_ST_ADM_DELETED As Short = &H48
    Public Const SMS_ST_SM_NEXIST As Short = &H49
    Public Const SMS_ST_RESERVED24 As Short = &H4A
    Public Const SMS_ST_RESERVED25 As Short = &H4B
    Public Const SMS_ST_RESERVED26 As Short = &H4C
    Public Const SMS_ST_RESERVED27 As Short = &H4D
    Public Const SMS_ST_RESERVED28 As Short = &H4E
    Public Const SMS_ST_RESERVED29 As Short = &H4F
    Public Const SMS_ST_PE_SC_SPECIFIC1 As Short = &H50
    Public Const SMS_ST_PE_SC_SPECIFIC2 As Short = &H51
    Public Const SMS_ST_PE_SC_SPECIFIC3 As Short = &H52
    Public Const SMS_ST_PE_SC_SPECIFIC4 As Short = &H53
    Public Const SMS_ST_PE_SC_SPECIFIC5 As Short = &H54
    Public Const SMS_ST_PE_SC_SPECIFIC6 As Short = &H55
    Public Const SMS_ST_PE_SC_SPECIFIC7 As Short = &H56
    Public Const SMS_ST_PE_SC_SPECIFIC8 As Short = &H57
    Public Const SMS_ST_PE_SC_SPECIFIC9 As Short = &H58
    Public Const SMS_ST_PE_SC_SPECIFIC10 As Short = &H59
    Public Const SMS_ST_PE_SC_SPECIFIC11 As Short = &H5A
    Public Const SMS_ST_PE_SC_SPECIFIC12 As Short = &H5B
    Public Const SMS_ST_PE_SC_SPECIFIC13 As Short = &H5C
    Public Const SMS_ST_PE_SC_SPECIFIC14 As Short = &H5D
    Public Const SMS_ST_PE_SC_SPECIFIC15 As Short = &H5E
    Public Const SMS_ST_PE_SC_SPECIFIC16 As Short = &H5F
#End Region
#Region "tpa_ton and tpa_npi constants"
    ''' <summary>
    ''' Type-of-number values occupy bits 4 to 6, from &amp;H10 to &amp;H70. Each ton and npi is
    ''' written as a whole byte in its own field, so values up to &amp;HFF, such as
    ''' SMS_NPI_ALPHANUM, survive a round trip.
    ''' </summary>
    Public Const SMS_TON_UNKNOWN As Short = &H0
    Public Const SMS_TON_INTL As Short = &H10
    Public Const SMS_TON_NATIONAL As Short = &H20
    Public Const SMS_TON_NETWORK As Short = &H30
    Public Const SMS_TON_SUBSCRIBER As Short = &H40
    Public Const SMS_TON_ALPHANUM As Short = &H50
    Public Const SMS_TON_ABBREVIATED As Short = &H60
    Public Const SMS_TON_RESERVED As Short = &H70

    Public Const SMS_NPI_UNKNOWN As Short = &H0
    Public Const SMS_NPI_ALPHANUM As Short = &H80
    Public Const SMS_NPI_ISDN_TEL As Short = &H1
    Public Const SMS_NPI_DATA As Short = &H3
    Public Const SMS_NPI_TELEX As Short = &H4
    Public Const SMS_NPI_SC_SPEC1 As Short = &H5
    Public Const SMS_NPI_SC_SPEC2 As Short = &H6
    Public Const SMS_NPI_NATIONAL As Short = &H8
    Public Const SMS_NPI_PRIVATE As Short = &H9
    Public Const SMS_NPI_ERMES As Short = &HA
    Public Const SMS_NPI_CTS_RES As Short = &HB
    Public Const SMS_NPI_LANDMOBILE As Short = &H86
    Public Const SMS_NPI_WAP As Short = &H12
    Public Const SMS_NPI_IPv4 As Short = &H8E
#End Region
#Region "data type constants"
    Public Const SMS_DCS_INVALID As Short = &HFF

    'General Data Coding Scheme
    Public Const SMS_GDCS_GENERAL As Short = &H0
    Public Const SMS_GDCS_AUTODEL As Short = &H1
    Public Const SMS_GDCS_MWIG_DISC As Short = &H2
    Public Const SMS_GDCS_MWIG_STORE As Short = &H3
    Public Const SMS_GDCS_DCMC As Short = &H4
    Public Const SMS_GDCS_RESERVED As Short = &H5

    'Message Class control Data Coding Scheme
    Public Const SMS_MCDCS_NOCLASS As Short = &H0
    Public Const SMS_MCDCS_CLASS0 As Short = &H1
    Public Const SMS_MCDCS_CLASS1 As Short = &H2
    Public Const SMS_MCDCS_CLASS2 As Short = &H3
    Public Const SMS_MCDCS_CLASS3 As Short = &H4

    'Message Waiting indication type Control Data Coding Scheme
    Public Const SMS_ITDCS_NONE As Short = &H0 'Indicates no messages are waiting
    Public Const SMS_ITDCS_VOICEMAIL As Short = &H1 'Voice message is waiting
    Public Const SMS_ITDCS_FAX As Short = &H2 'Fax message is waiting
    Public Const SMS_ITDCS_EMAIL As Short = &H3 'Electronic mail is waiting
    Public Const SMS_ITDCS_OTHER As Short = &H4 'Other is waitin

    Public Const SMS_ITDCS_ACT_MASK As Short = &H80

    'Coding Alphabet Data Coding Scheme
    Public Const SMS_ADCS_DEFAULT As Short = &H0
    Public Const SMS_ADCS_8BIT As Short = &H1
    ''' <summary>
    ''' When sms_dcs.alphabet equals this value, user data is written as two bytes per character,
    ''' low byte first, and its length field counts bytes rather than characters.
    ''' </summary>
    Public Const SMS_ADCS_UCS2 As Short = &H2

    'Compression DCS
    Public Const SMS_CPDCS_NOTCPR As Short = &H0
    Public Const SMS_CPDCS_23_042 As Short = &H1
#End Region
    Public Const MAX_UD_LEN As Short = 140
    Public Const MAX_CD_LEN As Short = 157
#End Region

#Region "Structure definitions"
    ''' <summary>
    ''' An address is serialized as a ton byte, an npi byte, a length byte and one byte per
    ''' character of value. A value longer than 20 characters is refused.
    ''' </summary>
    Structure sms_addr_field
        Dim ton As Short
        Dim npi As Short
        Dim value As String 'strValue
    End Structure
    ''' <summary>
    ''' A timestamp is serialized as seven single bytes in declaration order. ToHex keeps only the
    ''' low eight bits of each, so a field must lie in 0-255 to read back unchanged; a year of 2024
    ''' is written as E8.
    ''' </summary>
    Structure sms_timestamp
        Dim lDay As Short 'tpa_tsm_day	          
        Dim lMonth As Short 'tpa_tsm_mon			 
        Dim lYear As Short '  tpa_tsm_year                
        Dim lHour As Short '  tpa_tsm_hour                
        Dim lMinute As Short '  tpa_tsm_minute              
        Dim lSecond As Short '  tpa_tsm_second              
        Dim tz As Short
    End Structure
    ''' <summary>
    ''' The coding settings are serialized as seven bytes in declaration order, with reserved
    ''' written as 01 or 00. On reading, any nonzero reserved byte becomes True.
    ''' </summary>
    Structure sms_dcs
        Dim reserved As Boolean          'tpa_dcs_reserved
        Dim group As Short          'tpa_dcs_group
        Dim alphabet As Short          'tpa_dcs_alphabet
        Dim compression As Short          'tpa_dcs_compression
        Dim dcs_class As Short          'tpa_dcs_msg_class
        Dim indication As Short          'tpa_dcs_indication
        Dim dcs As Short
    End Structure
    ''' <summary>
    ''' header has a one-byte length, so it can hold at most 255 characters. Data has a two-byte
    ''' length that counts bytes, which is twice the character count when dcs.alphabet is
    ''' SMS_ADCS_UCS2.
    ''' </summary>
    Structure sms_data
        Dim header As String          'udh
        Dim dcs As sms_dcs          'dcs
        Dim Data As String          'ud
    End Structure
    ''' <summary>
    ''' type selects the wire form. NONE and RELATIVE carry seconds as four bytes. ABSOLUTE and
    ''' RELATIVE Or HHMMSS carry timestamp, and any other type fails serialization.
    ''' </summary>
    Structure sms_validity_period
        Dim type As Short          'tpa_validity
        Dim single_shot As Boolean          'tpa_single_shot
        Dim seconds As Integer          'tpa_rvp/tpa_relative_validity_period
        Dim timestamp As sms_timestamp          'tpa_evp/tpa_extended_validity_period
    End Structure
    ''' <summary>
    ''' message_ref and message_no are written as four bytes each but read back through a conversion
    ''' to Short. Data has a one-byte length, so it is limited to 255 characters.
    ''' </summary>
    Structure sms_tpdu_command
        Dim flags As Short
        Dim message_ref As Short
        Dim proto_id As Short
        Dim lCommand As Short
        Dim message_no As Short
        Dim dest_addr As sms_addr_field
        Dim Data As String
    End Structure
    ''' <summary>
    ''' Apart from its user data, a deliver report serializes as six single bytes in declaration
    ''' order.
    ''' </summary>
    Structure sms_tpdu_del_report
        Dim ack As Short
        Dim has_pi As Short
        Dim flags As Short
        Dim cause As Short
        Dim parameters As Short
        Dim proto_id As Short
        Dim Data As sms_data
    End Structure
    ''' <summary>
    ''' A non-empty channel is the only thing that adds an extra-flags byte to a deliver PDU.
    ''' orig_addr and dest follow in that order.
    ''' </summary>
    Structure sms_tpdu_deliver
        Dim flags As Short
        Dim channel As String
        Dim orig_addr As sms_addr_field
        Dim dest As sms_addr_field
        Dim proto_id As Short
        Dim sc_timestamp As sms_timestamp
        Dim Data As sms_data
    End Structure
    ''' <summary>
    ''' reason is an Integer but travels as two bytes, high then low. A single-byte legacy status
    ''' form is also accepted on reading.
    ''' </summary>
    Structure sms_tpdu_st_report
        Dim has_pi As Short
        Dim flags As Short
        Dim channel As String
        Dim message_ref As Short
        Dim Recipient As sms_addr_field
        Dim sc_timestamp As sms_timestamp
        Dim discharge As sms_timestamp
        Dim status As Short
        Dim reason As Integer
        Dim parameters As Short
        Dim proto_id As Short
        Dim Data As sms_data
    End Structure
    ''' <summary>
    ''' Apart from its timestamp and data, a submit report serializes as seven single bytes in
    ''' declaration order.
    ''' </summary>
    Structure sms_tpdu_sub_report
        Dim ack As Short
        Dim has_pi As Short
        Dim has_scts As Short
        Dim flags As Short
        Dim cause As Short
        Dim parameters As Short
        Dim proto_id As Short
        Dim sc_timestamp As sms_timestamp
        Dim Data As sms_data
    End Structure
    ''' <summary>
    ''' dest_list must be allocated before serializing, because its size comes from UBound; its
    ''' count travels as two bytes. A QoS above zero adds an extra-flags byte.
    ''' </summary>
    Structure sms_tpdu_submit
        Dim flags As Short
        Dim QoS As Short
        Dim message_ref As Short
        Dim sender As sms_addr_field
        Dim deferred As sms_timestamp
        Dim dest_list() As sms_addr_field
        Dim proto_id As Short
        Dim validity As sms_validity_period
        Dim Data As sms_data
    End Structure
    ''' <summary>
    ''' type chooses which of the six member structures is written or filled. sms_serialize ignores
    ''' the others, and sms_deserialize leaves them as they were.
    ''' </summary>
    Structure sms_tpdu
        Dim type As Short
        Dim deliver As sms_tpdu_deliver
        Dim submit As sms_tpdu_submit
        Dim deliver_report As sms_tpdu_del_report
        Dim submit_report As sms_tpdu_sub_report
        Dim status_report As sms_tpdu_st_report
        Dim lCommand As sms_tpdu_command
    End Structure
#End Region

    ''' <summary>
    ''' Builds the hex text for pdu into dest and returns 0, or returns a nonzero code after a
    ''' message. The body appends the chosen sub-structure's fields in wire order. The type byte
    ''' goes in front only at the end, once it is known whether it needs the &amp;H80 mark. On an
    ''' early failure dest keeps whatever partial text was already built.
    ''' </summary>
    Public Function sms_serialize(ByRef dest As String, _
            ByVal pdu As sms_tpdu) As Short
        On Error GoTo err_exception

        Dim tmp As String
        Dim i As Long
        Dim tmp_short As Short
        Dim tmp_len As Long
        Dim dest_list_size As Short
        Dim has_extra_flag As Boolean

        sms_serialize = 0

        ' dest is cleared first because it is ByRef and every branch appends to it.
        dest = ""


        ' This becomes True in any branch that inserts an extra-flags byte, and it decides the
        ' &H80 mark on the type byte.
        has_extra_flag = False

        Select Case pdu.type
            Case PDU_DELIVER
                dest = dest & ToHex(pdu.deliver.flags)
                ' An empty channel writes neither the extra byte nor a length, and the flags byte
                ' stays as given.
                If Len(pdu.deliver.channel) > 0 Then
                    has_extra_flag = True
                    ' The flags byte, all that is written so far, is marked as well.
                    dest = ToHex(pdu.deliver.flags Or SMS_TPDU_HAS_EXTRA_FLAGS)
                    ' In a deliver PDU the extra byte carries only the channel bit.
                    dest = dest & ToHex(SMS_BITS_TP_EXTRA_HAS_CHANNEL)
                    tmp_len = Len(pdu.deliver.channel)
                    ' The length must fit one byte. A channel of 256 or more characters aborts
                    ' with -1 and shows no message.
                    If (tmp_len > &HFF) Then
                        sms_serialize = -1 'E.NO_MEMORY
                        Exit Function
                    End If
                    dest = dest & ToHex(tmp_len)
                    ' Each character becomes one byte through ToHexStr, so a channel "AB" adds 02
                    ' 4142 after the extra byte.
                    dest = dest & ToHexStr(pdu.deliver.channel)
                End If
                ' Each helper returns its text through tmp together with a status. A nonzero
                ' status is passed straight back, and the rest of the PDU is not written.
                tmp_short = sms_addr_serialize(tmp, pdu.deliver.orig_addr)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                tmp_short = sms_addr_serialize(tmp, pdu.deliver.dest)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                ' The protocol id is a single byte that sits between the destination address and
                ' the service-centre timestamp.
                dest = dest & ToHex(pdu.deliver.proto_id)
                tmp_short = sms_timestamp_serialize(tmp, pdu.deliver.sc_timestamp)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                tmp_short = sms_data_serialize(tmp, pdu.deliver.Data)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
            Case PDU_DELIVER_REPORT
                ' A deliver report is a fixed run of six single bytes followed by user data. ToHex
                ' cuts each value to its low byte.
                dest = dest & ToHex(pdu.deliver_report.ack)
                dest = dest & ToHex(pdu.deliver_report.has_pi)
                dest = dest & ToHex(pdu.deliver_report.flags)
                dest = dest & ToHex(pdu.deliver_report.cause)
                dest = dest & ToHex(pdu.deliver_report.parameters)
                dest = dest & ToHex(pdu.deliver_report.proto_id)
                tmp_short = sms_data_serialize(tmp, pdu.deliver_report.Data)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
            Case PDU_SUBMIT
                dest = dest & ToHex(pdu.submit.flags)
                ' Any QoS above zero marks the flags byte with &H80 and adds extra byte &H01
                ' followed by the QoS as one byte. Zero or a negative QoS writes neither.
                If (pdu.submit.QoS > 0) Then
                    has_extra_flag = True
                    ' At this point dest holds only the flags byte, so assigning instead of
                    ' appending replaces it with the marked version.
                    dest = ToHex(pdu.submit.flags Or SMS_TPDU_HAS_EXTRA_FLAGS)
                    dest = dest & ToHex(SMS_BITS_TP_EXTRA_HAS_QOS)
                    dest = dest & ToHex(pdu.submit.QoS)
                End If
                ' message_ref is written as four bytes, high first. Integer division selects each
                ' byte position and ToHex keeps its low eight bits, so 300 (&H12C) gives 00 00 01
                ' 2C.
                dest = dest & ToHex(pdu.submit.message_ref \ &H1000000)
                dest = dest & ToHex(pdu.submit.message_ref \ &H10000)
                dest = dest & ToHex(pdu.submit.message_ref \ &H100)
                dest = dest & ToHex(pdu.submit.message_ref)
                tmp_short = sms_addr_serialize(tmp, pdu.submit.sender)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                ' The deferred timestamp is always written, as seven bytes, whatever its contents.
                tmp_short = sms_timestamp_serialize(tmp, pdu.submit.deferred)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp

                ' The recipient count is the array's upper bound plus one. An array that was never
                ' allocated makes UBound raise an error, which is handled at err_exception.
                dest_list_size = CType(UBound(pdu.submit.dest_list, 1) + 1, Short)
                If (dest_list_size > &HFFFF) Then
                    Beep()
                    MsgBox("Too many addresses in sms_serialize()", MsgBoxStyle.Critical, "Error -1")
                    sms_serialize = -1 'E.NO_MEMORY
                    Exit Function
                End If
                ' The count takes two bytes, high then low: three recipients give 0003, and
                ' sms_deserialize rebuilds the value as high * 256 + low.
                dest = dest & ToHex(dest_list_size \ 256)
                dest = dest & ToHex(dest_list_size)

                ' Addresses are appended in array order. The first address that fails stops the
                ' whole serialization.
                For i = 0 To dest_list_size - 1
                    tmp_short = sms_addr_serialize(tmp, pdu.submit.dest_list(i))
                    If tmp_short <> 0 Then
                        sms_serialize = tmp_short
                        Exit Function
                    End If
                    dest = dest & tmp
                Next
                dest = dest & ToHex(pdu.submit.proto_id)
                ' The validity period and then the user data close the submit PDU, after the
                ' protocol id.
                tmp_short = sms_vp_serialize(tmp, pdu.submit.validity)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                tmp_short = sms_data_serialize(tmp, pdu.submit.Data)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
            Case PDU_SUBMIT_REPORT
                ' A submit report is seven single bytes followed by the service-centre timestamp
                ' and user data.
                dest = dest & ToHex(pdu.submit_report.ack)
                dest = dest & ToHex(pdu.submit_report.has_pi)
                dest = dest & ToHex(pdu.submit_report.has_scts)
                dest = dest & ToHex(pdu.submit_report.flags)
                dest = dest & ToHex(pdu.submit_report.cause)
                dest = dest & ToHex(pdu.submit_report.parameters)
                dest = dest & ToHex(pdu.submit_report.proto_id)
                tmp_short = sms_timestamp_serialize(tmp, pdu.submit_report.sc_timestamp)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                tmp_short = sms_data_serialize(tmp, pdu.submit_report.Data)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
            Case PDU_STATUS_REPORT
                ' A status report starts with has_pi, before the flags byte.
                dest = dest & ToHex(pdu.status_report.has_pi)
                ' The flags byte of a status report is always marked, because an extra byte always
                ' follows; it carries at least the reason bit.
                dest = dest & ToHex(pdu.status_report.flags Or SMS_TPDU_HAS_EXTRA_FLAGS)
                has_extra_flag = True
                ' With a channel the extra byte is &H03, followed by a length byte and the
                ' characters. Without a channel it is &H02 alone.
                If Len(pdu.status_report.channel) > 0 Then
                    dest = dest & ToHex(SMS_BITS_TP_EXTRA_HAS_CHANNEL Or _
                        SMS_BITS_TP_EXTRA_HAS_REASON)
                    tmp_len = Len(pdu.status_report.channel)
                    If (tmp_len > &HFF) Then
                        sms_serialize = -1 'E.NO_MEMORY
                        Exit Function
                    End If
                    dest = dest & ToHex(tmp_len)
                    dest = dest & ToHexStr(pdu.status_report.channel)
                Else
                    dest = dest & ToHex(SMS_BITS_TP_EXTRA_HAS_REASON)
                End If
                ' message_ref uses the same four-byte, high-first layout as in submit PDUs.
                dest = dest & ToHex(pdu.status_report.message_ref \ &H1000000)
                dest = dest & ToHex(pdu.status_report.message_ref \ &H10000)
                dest = dest & ToHex(pdu.status_report.message_ref \ &H100)
                dest = dest & ToHex(pdu.status_report.message_ref)
                tmp_short = sms_addr_serialize(tmp, pdu.status_report.Recipient)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                ' Two timestamps follow the recipient address: first the service-centre time, then
                ' the discharge time.
                tmp_short = sms_timestamp_serialize(tmp, pdu.status_report.sc_timestamp)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                tmp_short = sms_timestamp_serialize(tmp, pdu.status_report.discharge)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                ' Status is one byte and reason two, high then low, so a reason of &H146 is
                ' written as 01 46. Because the reason bit was set above, sms_deserialize reads
                ' this three-byte form back.
                dest = dest & ToHex(pdu.status_report.status)
                dest = dest & ToHex(pdu.status_report.reason \ &H100)
                dest = dest & ToHex(pdu.status_report.reason)
                dest = dest & ToHex(pdu.status_report.parameters)
                dest = dest & ToHex(pdu.status_report.proto_id)
                tmp_short = sms_data_serialize(tmp, pdu.status_report.Data)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
            Case PDU_COMMAND
                ' Command PDUs never carry an extra-flags byte, so their type byte stays unmarked.
                dest = dest & ToHex(pdu.lCommand.flags)
                dest = dest & ToHex(pdu.lCommand.message_ref \ &H1000000)
                dest = dest & ToHex(pdu.lCommand.message_ref \ &H10000)
                dest = dest & ToHex(pdu.lCommand.message_ref \ &H100)
                dest = dest & ToHex(pdu.lCommand.message_ref)
                dest = dest & ToHex(pdu.lCommand.proto_id)
                dest = dest & ToHex(pdu.lCommand.lCommand)
                ' message_no uses the same four-byte, high-first layout as message_ref.
                dest = dest & ToHex(pdu.lCommand.message_no \ &H1000000)
                dest = dest & ToHex(pdu.lCommand.message_no \ &H10000)
                dest = dest & ToHex(pdu.lCommand.message_no \ &H100)
                dest = dest & ToHex(pdu.lCommand.message_no)
                tmp_short = sms_addr_serialize(tmp, pdu.lCommand.dest_addr)
                If tmp_short <> 0 Then
                    sms_serialize = tmp_short
                    Exit Function
                End If
                dest = dest & tmp
                tmp_len = Len(pdu.lCommand.Data)
                ' Command data has a one-byte length, so more than 255 characters is rejected with
                ' a message.
                If (tmp_len > &HFF) Then
                    Beep()
                    MsgBox("Malformed 'command' message in sms_serialize()", MsgBoxStyle.Critical, "Error -1")
                    sms_serialize = -1 'E.NO_MEMORY
                    Exit Function
                End If
                dest = dest & ToHex(tmp_len)
                dest = dest & ToHexStr(pdu.lCommand.Data)
            ' PDU_NOTDEFINED and every unknown type land here, and dest is still empty at this
            ' point.
            Case Else
                Beep()
                MsgBox("Bad parameter in sms_serialize()", MsgBoxStyle.Critical, "Error -1")
                sms_serialize = -1 'E.NO_ARG
                Exit Function
        End Select
        ' The type byte is prepended here, after the body, because only now is has_extra_flag
        ' final. A submit PDU with QoS, for example, starts with 83.
        If has_extra_flag Then
            dest = ToHex(pdu.type Or SMS_TPDU_HAS_EXTRA_FLAGS) & dest
        Else
            dest = ToHex(pdu.type) & dest
        End If

exit_function:
        Exit Function

' Runtime errors raised in this function, or in helpers without their own handler, arrive here.
' The error number becomes the return value.
err_exception:
        Beep()
        sms_serialize = Err.Number
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error " & Err.Number)
        Resume exit_function
    End Function


    ''' <summary>
    ''' Parses src, which must hold exactly one PDU in the layout sms_serialize writes, into dest
    ''' and returns 0. On failure it returns a nonzero code, normally -1, usually after a message,
    ''' and dest may be partly filled. src is a ByVal copy that shrinks as each field is read.
    ''' Helpers receive it ByRef, so what they consume carries forward.
    ''' </summary>
    Public Function sms_deserialize(ByRef dest As sms_tpdu, _
            ByVal src As String) As Short
        On Error GoTo err_exception

        Dim i, tmp_size As Long
        Dim tmp_short As Short
        Dim has_extra_flags As Boolean
        Dim tmp_status As Short
        Dim tmp As Short
        Dim dest_list_size As Short

        sms_deserialize = 0

        ' Empty input is refused before any parsing starts.
        tmp_size = Len(src)
        If tmp_size = 0 Then
            Beep()
            MsgBox("Bad 'src' parameter()", MsgBoxStyle.Critical, "Error -1")
            sms_deserialize = -1 'E.NO_ARG
            Exit Function
        End If

        ' UnHex reads the first two characters and returns -1 when they are missing or not hex, so
        ' a negative value means the text is malformed.
        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_deserialize = -1
            Exit Function
        End If
        ' Mid from position 3 drops the two characters just read. The same step advances the
        ' cursor after every single-byte read below.
        src = Mid(src, 3)

        ' &H80 on the type byte repeats the flags byte's mark and is dropped here.
        dest.type = tmp_short And Not SMS_TPDU_HAS_EXTRA_FLAGS

        Select Case dest.type
            Case PDU_DELIVER
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.deliver.flags = tmp_short
                ' The &H80 bit on the flags byte decides whether an extra byte is present. The
                ' mask on the following statement then clears it, along with every bit above the
                ' lowest three.
                If dest.deliver.flags And SMS_TPDU_HAS_EXTRA_FLAGS Then
                    has_extra_flags = True
                Else
                    has_extra_flags = False
                End If
                dest.deliver.flags = dest.deliver.flags And SMS_TPDU_HAS_EXTRA_FLAGS_RESET
                If has_extra_flags = True Then
                    tmp_short = UnHex(src)
                    If (tmp_short < 0) Then
                        sms_deserialize = -1
                        Exit Function
                    End If
                    src = Mid(src, 3)
                    ' If the extra byte lacks the channel bit, channel is set empty and nothing
                    ' more is read for it. With no extra byte at all, channel keeps whatever dest
                    ' already held.
                    If tmp_short And SMS_BITS_TP_EXTRA_HAS_CHANNEL Then
                        tmp_short = UnHex(src)
                        If (tmp_short < 0) Then
                            sms_deserialize = -1
                            Exit Function
                        End If
                        src = Mid(src, 3)
                        tmp_size = tmp_short
                        ' The length byte counts characters, and each takes two hex digits, so the
                        ' cursor moves by twice that count; a length of 2 skips four characters.
                        dest.deliver.channel = UnHexStr(src, tmp_size)
                        src = Mid(src, tmp_short * 2 + 1)
                    Else
                        dest.deliver.channel = ""
                    End If
                End If
                ' The address helper consumes its own bytes from src. Any failure in it is
                ' reported from here as -1.
                tmp_status = CType(sms_addr_deserialize(dest.deliver.orig_addr, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                tmp_status = CType(sms_addr_deserialize(dest.deliver.dest, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.deliver.proto_id = tmp_short
                ' Timestamp and data failures pass on the helper's own status instead of a fixed
                ' -1.
                tmp_status = CType(sms_timestamp_deserialize(dest.deliver.sc_timestamp, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
                tmp_status = CType(sms_data_deserialize(dest.deliver.Data, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
            Case PDU_DELIVER_REPORT
                ' Six single bytes are read in the order sms_serialize wrote them: ack, has_pi,
                ' flags, cause, parameters and proto_id.
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.deliver_report.ack = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.deliver_report.has_pi = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.deliver_report.flags = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.deliver_report.cause = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.deliver_report.parameters = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.deliver_report.proto_id = tmp_short
                tmp_status = CType(sms_data_deserialize(dest.deliver_report.Data, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
            Case PDU_SUBMIT
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.submit.flags = tmp_short
                ' As with deliver PDUs, the flags byte's &H80 bit announces the extra byte and is
                ' then masked away together with the other high bits.
                If dest.submit.flags And SMS_TPDU_HAS_EXTRA_FLAGS Then
                    has_extra_flags = True
                Else
                    has_extra_flags = False
                End If
                dest.submit.flags = dest.submit.flags And SMS_TPDU_HAS_EXTRA_FLAGS_RESET
                If has_extra_flags = True Then
                    tmp_short = UnHex(src)
                    If (tmp_short < 0) Then
                        sms_deserialize = -1
                        Exit Function
                    End If
                    src = Mid(src, 3)
                    ' Without the QoS bit, QoS is reset to 0. Without any extra byte, QoS keeps
                    ' whatever dest already held.
                    If (tmp_short And SMS_BITS_TP_EXTRA_HAS_QOS) Then
                        tmp_short = UnHex(src)
                        If (tmp_short < 0) Then
                            sms_deserialize = -1
                            Exit Function
                        End If
                        src = Mid(src, 3)
                        dest.submit.QoS = tmp_short
                    Else
                        dest.submit.QoS = 0
                    End If
                End If
                ' The four-byte reference is read as one eight-digit hex value and converted to
                ' Short. UnHex32 signals failure as -1, so that value is the error test.
                dest.submit.message_ref = CType(UnHex32(src), Short)
                If (dest.submit.message_ref = -1) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                ' Eight characters are skipped here because UnHex32 does not move the cursor
                ' itself.
                src = Mid(src, 9)
                tmp_status = CType(sms_addr_deserialize(dest.submit.sender, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
                tmp_status = CType(sms_timestamp_deserialize(dest.submit.deferred, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                ' The recipient count is the high byte times SMS_VP_HHMMSS, which is &H100 and so
                ' acts as 256, plus the low byte; 00 then 03 gives 3.
                dest_list_size = CType(tmp_short * SMS_VP_HHMMSS, Short)
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest_list_size += tmp_short
                ' ReDim with an upper bound of count minus one sizes the array exactly. A count of
                ' 0 gives an upper bound of -1, an empty array, and the loop below does not run.
                ReDim dest.submit.dest_list(dest_list_size - 1)
                ' Each address reads from and shortens src in turn, so the recipients come back in
                ' the order they were written.
                For i = 0 To dest_list_size - 1
                    tmp_status = CType(sms_addr_deserialize(dest.submit.dest_list(CType(i, Integer)), src), Short)
                    If (tmp_status <> 0) Then
                        sms_deserialize = tmp_status
                        Exit Function
                    End If
                Next
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.submit.proto_id = tmp_short
                tmp_status = CType(sms_vp_deserialize(dest.submit.validity, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
                tmp_status = CType(sms_data_deserialize(dest.submit.Data, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
            Case PDU_SUBMIT_REPORT
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.submit_report.ack = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.submit_report.has_pi = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.submit_report.has_scts = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.submit_report.flags = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.submit_report.cause = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.submit_report.parameters = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.submit_report.proto_id = tmp_short
                tmp_status = CType(sms_timestamp_deserialize(dest.submit_report.sc_timestamp, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
                tmp_status = CType(sms_data_deserialize(dest.submit_report.Data, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
            Case PDU_STATUS_REPORT
                ' A status report starts with has_pi, followed by the flags byte that may carry
                ' &H80.
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.status_report.has_pi = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.status_report.flags = tmp_short
                If dest.status_report.flags And SMS_TPDU_HAS_EXTRA_FLAGS Then
                    has_extra_flags = True
                Else
                    has_extra_flags = False
                End If
                dest.status_report.flags = dest.status_report.flags And SMS_TPDU_HAS_EXTRA_FLAGS_RESET
                ' tmp holds the extra byte and starts at 0. When no extra byte exists the reason
                ' bit is therefore clear, and the single-byte status form is read further down.
                tmp = 0
                If has_extra_flags = True Then
                    tmp_short = UnHex(src)
                    If (tmp_short < 0) Then
                        sms_deserialize = -1
                        Exit Function
                    End If
                    src = Mid(src, 3)
                    tmp = tmp_short
                    If tmp And SMS_BITS_TP_EXTRA_HAS_CHANNEL Then
                        tmp_short = UnHex(src)
                        If (tmp_short < 0) Then
                            sms_deserialize = -1
                            Exit Function
                        End If
                        src = Mid(src, 3)
                        tmp_size = tmp_short
                        ' The channel is decoded the same way as in deliver PDUs: a length byte,
                        ' then twice that many hex digits.
                        dest.status_report.channel = UnHexStr(src, tmp_size)
                        src = Mid(src, tmp_short * 2 + 1)
                    Else
                        dest.status_report.channel = ""
                    End If
                End If
                ' message_ref is read exactly as in the submit branch: eight digits, converted to
                ' Short, with -1 treated as failure.
                dest.status_report.message_ref = CType(UnHex32(src), Short)
                If (dest.status_report.message_ref = -1) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 9)
                tmp_status = CType(sms_addr_deserialize(dest.status_report.Recipient, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
                tmp_status = CType(sms_timestamp_deserialize(dest.status_report.sc_timestamp, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
                tmp_status = CType(sms_timestamp_deserialize(dest.status_report.discharge, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
                ' With the reason bit set, status is one byte and reason is two bytes rebuilt as
                ' high * 256 + low, so 01 then 46 gives &H146. dest_list_size only serves as
                ' scratch space here.
                If tmp And SMS_BITS_TP_EXTRA_HAS_REASON Then
                    tmp_short = UnHex(src)
                    If (tmp_short < 0) Then
                        sms_deserialize = -1
                        Exit Function
                    End If
                    src = Mid(src, 3)
                    dest.status_report.status = tmp_short
                    tmp_short = UnHex(src)
                    If (tmp_short < 0) Then
                        sms_deserialize = -1
                        Exit Function
                    End If
                    src = Mid(src, 3)
                    dest_list_size = CType(tmp_short * SMS_VP_HHMMSS, Short)
                    tmp_short = UnHex(src)
                    If (tmp_short < 0) Then
                        sms_deserialize = -1
                        Exit Function
                    End If
                    src = Mid(src, 3)
                    dest_list_size += tmp_short
                    dest.status_report.reason = dest_list_size
                Else
                    ' Without the reason bit a single byte is read. Zero means delivered with
                    ' reason 0. Any other value means failed, with the byte combined with &H100,
                    ' so &H46 becomes reason &H146.
                    tmp_short = UnHex(src)
                    If (tmp_short < 0) Then
                        sms_deserialize = -1
                        Exit Function
                    End If
                    src = Mid(src, 3)
                    If (0 = tmp_short) Then
                        dest.status_report.status = SMS_TPDU_STATUS_DELIVERED
                        dest.status_report.reason = 0
                    Else
                        dest.status_report.status = SMS_TPDU_STATUS_FAILED
                        dest.status_report.reason = SMS_VP_HHMMSS Or tmp_short
                    End If
                End If
                ' parameters, proto_id and the user data follow in both status forms.
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.status_report.parameters = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.status_report.proto_id = tmp_short
                tmp_status = CType(sms_data_deserialize(dest.status_report.Data, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
            Case PDU_COMMAND
                ' Command fields come in this order: flags, a four-byte message_ref, proto_id, the
                ' command byte, a four-byte message_no, the destination address, and finally a
                ' one-byte length followed by that many characters.
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.lCommand.flags = tmp_short
                dest.lCommand.message_ref = CType(UnHex32(src), Short)
                If (dest.lCommand.message_ref = -1) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 9)
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.lCommand.proto_id = tmp_short
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                dest.lCommand.lCommand = tmp_short
                ' message_no is read like message_ref: eight digits, converted to Short, with -1
                ' taken as failure.
                dest.lCommand.message_no = CType(UnHex32(src), Short)
                If (dest.lCommand.message_no = -1) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 9)
                tmp_status = CType(sms_addr_deserialize(dest.lCommand.dest_addr, src), Short)
                If (tmp_status <> 0) Then
                    sms_deserialize = tmp_status
                    Exit Function
                End If
                tmp_short = UnHex(src)
                If (tmp_short < 0) Then
                    sms_deserialize = -1
                    Exit Function
                End If
                src = Mid(src, 3)
                tmp_size = tmp_short
                ' The characters are decoded and then skipped by twice the length byte, so a
                ' length of 3 moves past six hex digits.
                dest.lCommand.Data = UnHexStr(src, tmp_size)
                src = Mid(src, (tmp_size * 2) + 1)
            ' Unknown types, including PDU_NOTDEFINED, reset dest.type to 0 before the
            ' malformed-input message.
            Case Else
                dest.type = 0
                Beep()
                MsgBox("Malformed data in sms_deserialize()", MsgBoxStyle.Critical, "Error -1")
                sms_deserialize = -1 'E.NO_ARG
                Exit Function
        End Select

        ' Every character must have been consumed. Trailing text fails the whole parse even after
        ' all the fields were read.
        If Len(src) > 0 Then
            Beep()
            MsgBox("Extra data in sms_deserialize()", MsgBoxStyle.Critical, "Error -1")
            sms_deserialize = -1
            Exit Function
        End If

exit_function:
        Exit Function

' Runtime errors raised here or in the helpers, such as a failed type conversion, end up here with
' Err.Number as the result.
err_exception:
        sms_deserialize = CType(Err.Number, Short)
        Beep()
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error " & Err.Number)
        Resume exit_function
    End Function


    ''' <summary>
    ''' Writes an address as a ton byte, an npi byte, a length byte and one byte per character, so
    ''' ton &amp;H10, npi &amp;H01 and value "12" give 1001023132. Values longer than 20 characters
    ''' are refused with -1 after a message.
    ''' </summary>
    Private Function sms_addr_serialize(ByRef dest As String, _
            ByVal Data As sms_addr_field) As Short
        Dim i_size As Long

        dest = ""

        i_size = Len(Data.value)
        If (i_size > 20) Then
            Beep()
            MsgBox("Too many chars in sms_addr_serialize()", MsgBoxStyle.Critical, _
                "Error -1")
            Return -1
        End If

        dest = dest & ToHex(Data.ton)
        dest = dest & ToHex(Data.npi)
        dest = dest & ToHex(i_size)
        dest = dest & ToHexStr(Data.value)

        Return 0
    End Function

    ''' <summary>
    ''' Reads an address written by sms_addr_serialize from the front of src and removes it from
    ''' src. Returns 0, or -1 after a message.
    ''' </summary>
    Private Function sms_addr_deserialize(ByRef dest As sms_addr_field, _
            ByRef src As String) As Long
        Dim tmp, tmp_size As Long
        Dim tmp_short As Short

        sms_addr_deserialize = 0

        ' tmp_size keeps the length of the whole remaining text, including the six digits that
        ' hold ton, npi and length.
        tmp_size = Len(src)
        If tmp_size < 6 Then
            Beep()
            MsgBox("Not enough chars in sms_addr_deserialize()", MsgBoxStyle.Critical, _
                "Error -1")
            sms_addr_deserialize = -1
            Exit Function
        End If

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_addr_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        dest.ton = tmp_short

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_addr_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        dest.npi = tmp_short

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_addr_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        tmp = tmp_short

        ' The characters after those six digits must hold at least tmp bytes. With 10 characters
        ' in all, (10 - 6) / 2 = 2, so a length of up to 2 passes and 3 fails.
        If ((tmp_size - 6) / 2) < tmp Then
            Beep()
            MsgBox("Not enough chars in sms_addr_deserialize()", MsgBoxStyle.Critical, _
                "Error -1")
            sms_addr_deserialize = -1
            Exit Function
        End If

        ' value is decoded from the next tmp bytes, and the caller's string is then moved past
        ' them.
        dest.value = UnHexStr(src, tmp)
        src = Mid(src, (tmp * 2) + 1)
    End Function

    ''' <summary>
    ''' Writes the seven coding bytes in declaration order, with reserved as 01 or 00, into dest.
    ''' The return value is the string "0", which callers convert to Short and test as a status, so
    ''' it always reads as success.
    ''' </summary>
    Private Function sms_dcs_serialize(ByRef dest As String, _
            ByVal Data As sms_dcs) As String
        sms_dcs_serialize = CStr(0)

        dest = ""

        If (Data.reserved) Then dest = dest & ToHex(1) Else dest = dest & ToHex(0)
        dest = dest & ToHex(Data.group)
        dest = dest & ToHex(Data.alphabet)
        dest = dest & ToHex(Data.compression)
        dest = dest & ToHex(Data.dcs_class)
        dest = dest & ToHex(Data.indication)
        dest = dest & ToHex(Data.dcs)
    End Function

    ''' <summary>
    ''' Reads the seven coding bytes back and removes them from src. The 14-character check up front
    ''' covers all seven, so the individual UnHex calls can only fail on non-hex digits.
    ''' </summary>
    Private Function sms_dcs_deserialize(ByRef Data As sms_dcs, _
            ByRef src As String) As Long
        Dim tmp_short As Short = 0

        sms_dcs_deserialize = 0

        If (Len(src) < 14) Then
            Beep()
            MsgBox("Not enough chars in sms_dcs_deserialize()", MsgBoxStyle.Critical, _
                "Error -1")
            sms_dcs_deserialize = -1
            Exit Function
        End If

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_dcs_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        ' CBool turns any nonzero byte into True, including the 01 that the writer uses.
        Data.reserved = CBool(tmp_short)

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_dcs_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        ' group, alphabet, compression, dcs_class, indication and dcs follow in the same order
        ' sms_dcs_serialize writes them. The alphabet value later decides how sms_data_deserialize
        ' decodes the user data.
        Data.group = tmp_short

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_dcs_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.alphabet = tmp_short

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_dcs_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.compression = tmp_short

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_dcs_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.dcs_class = tmp_short

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_dcs_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.indication = tmp_short

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_dcs_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.dcs = tmp_short
    End Function

    ''' <summary>
    ''' Writes seven bytes in field order, each cut to its low eight bits. It has no failure path
    ''' and always returns 0.
    ''' </summary>
    Private Function sms_timestamp_serialize(ByRef dest As String, _
            ByVal Data As sms_timestamp) As Short
        dest = ""

        dest = dest & ToHex(Data.lDay)
        dest = dest & ToHex(Data.lMonth)
        dest = dest & ToHex(Data.lYear)
        dest = dest & ToHex(Data.lHour)
        dest = dest & ToHex(Data.lMinute)
        dest = dest & ToHex(Data.lSecond)
        dest = dest & ToHex(Data.tz)

        Return 0
    End Function

    ''' <summary>
    ''' Reads the seven timestamp bytes from the front of src and removes them. After the
    ''' 14-character check, only non-hex digits can make a read fail.
    ''' </summary>
    Private Function sms_timestamp_deserialize(ByRef Data As sms_timestamp, _
            ByRef src As String) As Long
        Dim temp_short As Short

        sms_timestamp_deserialize = 0

        If (Len(src) < 14) Then
            Beep()
            MsgBox("Not enough chars in sms_timestamp_deserialize()", MsgBoxStyle.Critical, _
                "Error -1")
            sms_timestamp_deserialize = -1
            Exit Function
        End If

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_timestamp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.lDay = temp_short

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_timestamp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.lMonth = temp_short

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_timestamp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.lYear = temp_short

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_timestamp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.lHour = temp_short

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_timestamp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.lMinute = temp_short

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_timestamp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.lSecond = temp_short

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_timestamp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.tz = temp_short
    End Function

    ''' <summary>
    ''' Writes user data as a header length byte, the header characters, 14 coding digits, a
    ''' two-byte data length (high first) and the data itself. For alphabet SMS_ADCS_UCS2 the length
    ''' counts bytes, two per character, and each character goes out low byte first; otherwise each
    ''' character takes one byte.
    ''' </summary>
    Private Function sms_data_serialize(ByRef dest As String, _
            ByVal Data As sms_data) As Short
        Dim temp_size As Long
        Dim temp_short As Short = 0

        dest = ""

        temp_size = Len(Data.header)
        ' The header length must fit one byte, so headers over 255 characters are refused with a
        ' message.
        If (temp_size > 255) Then
            Beep()
            MsgBox("Too many chars in header in sms_data_serialize()", MsgBoxStyle.Critical, _
                "Error -1")
            Return -1
        End If
        dest = dest & ToHex(temp_size)
        dest = dest & ToHexStr(Data.header)

        Dim strTempSerialized As String
        ' sms_dcs_serialize returns the string "0", so this conversion gives 0 and the test never
        ' stops here.
        temp_short = CType(sms_dcs_serialize(strTempSerialized, Data.dcs), Short)
        If (temp_short <> 0) Then
            Return temp_short
        End If
        dest = dest & strTempSerialized

        temp_size = Len(Data.Data)

        If Data.dcs.alphabet = SMS_ADCS_UCS2 Then
            ' For example, "Hi" in UCS2 has a length of 4, written 0004, followed by 48006900.
            temp_size *= 2 'All data must be divisable in 2
            dest = dest & ToHex(temp_size \ &H100)
            dest = dest & ToHex(temp_size)
            dest = dest & ToHexStrUCS2(Data.Data)
        Else
            ' Without UCS2, "Hi" gives a length of 0002 followed by 4869.
            dest = dest & ToHex(temp_size \ &H100)
            dest = dest & ToHex(temp_size)
            dest = dest & ToHexStr(Data.Data)
        End If

        ' temp_short is still 0 here, so reaching this line means success.
        Return temp_short
    End Function

    ''' <summary>
    ''' Reads user data written by sms_data_serialize and removes it from src, returning 0 or -1.
    ''' The header, coding bytes and data are taken in that order, with a length check before each
    ''' variable part. The alphabet read in the middle decides how the data bytes become characters.
    ''' </summary>
    Private Function sms_data_deserialize(ByRef Data As sms_data, _
            ByRef src As String) As Long
        Dim data_size, header_size As Long
        Dim temp_short As Short
        Dim temp_size As Long
        Dim tmp_status As Short

        sms_data_deserialize = 0

        temp_size = Len(src)
        ' A minimum length is checked first, before any byte is read.
        If (temp_size < 18) Then
            Beep()
            MsgBox("Not enough chars in sms_data_deserialize()", MsgBoxStyle.Critical, _
                "Error -1")
            sms_data_deserialize = -1
            Exit Function
        End If

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_data_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)

        header_size = temp_short
        ' temp_size drops the two digits of the header length. The remaining bytes, temp_size / 2,
        ' must cover the header plus 8 more; with 40 characters and a header length of 5, 19 bytes
        ' remain against the 13 needed.
        temp_size -= 2
        If ((temp_size / 2) < (header_size + 8)) Then
            Beep()
            MsgBox("Not enough chars for header in sms_data_deserialize()", MsgBoxStyle.Critical, _
                "Error -1")
            sms_data_deserialize = -1
            Exit Function
        End If

        Data.header = UnHexStr(src, header_size)
        src = Mid(src, CType((header_size * 2) + 1, Integer))

        ' The coding bytes must be decoded before the data, because their alphabet field chooses
        ' the decoder below.
        tmp_status = CType(sms_dcs_deserialize(Data.dcs, src), Short)
        If (tmp_status <> 0) Then
            sms_data_deserialize = -1
            Exit Function
        End If

        temp_size = Len(src)
        If (temp_size < 4) Then
            Beep()
            MsgBox("Not enough chars for header in sms_data_deserialize()", MsgBoxStyle.Critical, _
                "Error -1")
            sms_data_deserialize = -1
            Exit Function
        End If

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_data_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        ' The data length is the high byte times 256 (SMS_VP_HHMMSS) plus the low byte.
        data_size = CType(temp_short * SMS_VP_HHMMSS, Long)

        temp_short = UnHex(src)
        If (temp_short < 0) Then
            sms_data_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        data_size += temp_short

        temp_size = Len(src)
        ' Two hex digits per byte must remain. The length counts bytes, not characters, whichever
        ' alphabet is used.
        If (temp_size < (data_size * 2)) Then
            Beep()
            MsgBox("Not enough chars for header in sms_data_deserialize()", MsgBoxStyle.Critical, _
                "Error -1")
            sms_data_deserialize = -1
            Exit Function
        End If
        If (Data.dcs.alphabet = SMS_ADCS_UCS2) Then
            ' For UCS2 the byte count is passed through unchanged, and UnHexStrUCS2 turns each
            ' pair of bytes into one character, so a length of 4 yields two characters.
            Data.Data = UnHexStrUCS2(src, data_size)
        Else
            Data.Data = UnHexStr(src, data_size)
        End If

        ' The cursor moves by two digits per byte, the same for both alphabets.
        src = Mid(src, CType((data_size * 2) + 1, Integer))
    End Function

    ''' <summary>
    ''' Layout is the type as two bytes (high byte first), a single_shot byte, then data that
    ''' depends on the type. NONE and RELATIVE add selector 0 and four bytes of seconds.
    ''' ABSOLUTE and RELATIVE Or HHMMSS (&amp;H110) add selector 1 and a timestamp.
    ''' Returns 0 by reaching the end, or -1 for any other type.
    ''' </summary>
    Private Function sms_vp_serialize(ByRef dest As String, _
            ByVal Data As sms_validity_period) As Short
        dest = ""

        dest = dest & ToHex(Data.type \ &H100)
        dest = dest & ToHex(Data.type)
        ' CType(True, Long) is -1, which ToHex masks to FF, while False gives 00.
        ' sms_vp_deserialize turns any nonzero byte back into True.
        dest = dest & ToHex(CType(Data.single_shot, Long))

        Select Case Data.type
            Case SMS_VP_NONE, SMS_VP_RELATIVE
                dest = dest & ToHex(0)
                ' Seconds go out as four bytes, high first, so 86400 (&H15180) is written
                ' 00015180.
                dest = dest & ToHex(Data.seconds \ &H1000000)
                dest = dest & ToHex(Data.seconds \ &H10000)
                dest = dest & ToHex(Data.seconds \ &H100)
                dest = dest & ToHex(Data.seconds)
            Case SMS_VP_ABSOLUTE, SMS_VP_RELATIVE Or SMS_VP_HHMMSS
                Dim tmp As String
                Dim tmp_short As Short
                ' The selector byte 1 tells the reader that a seven-byte timestamp follows instead
                ' of seconds.
                dest = dest & ToHex(1)
                tmp_short = sms_timestamp_serialize(tmp, Data.timestamp)
                If (tmp_short <> 0) Then
                    Return -1
                End If
                dest = dest & tmp
            ' SMS_VP_HHMMSS alone (&H100), and any other unlisted type, end up here.
            Case Else
                Beep()
                MsgBox("malformed data in sms_vp_deserialize()", MsgBoxStyle.Critical, _
                    "Error -1")
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Reads the type as high * 256 + low, then single_shot, then a selector byte. The selector
    ''' alone decides the form of the rest: 0 means four bytes of seconds, and any other value means
    ''' a seven-byte timestamp. Returns 0 or a nonzero status.
    ''' </summary>
    Private Function sms_vp_deserialize(ByRef Data As sms_validity_period, _
            ByRef src As String) As Long
        Dim tmp_short As Short
        Dim type As Short
        Dim tmp_len As Long

        sms_vp_deserialize = 0

        tmp_len = Len(src)
        ' Eight characters cover the two type bytes, single_shot and the selector.
        If tmp_len < 8 Then
            Beep()
            MsgBox("Not enough chars in sms_vp_deserialize()", MsgBoxStyle.Critical, _
                "Error -1")
            sms_vp_deserialize = -1
            Exit Function
        End If

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_vp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        ' SMS_VP_HHMMSS is &H100, so it shifts the high byte into place; 01 then 10 gives &H110.
        type = CType(tmp_short * SMS_VP_HHMMSS, Short)

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_vp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.type = CType(type + tmp_short, Short)

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_vp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)
        Data.single_shot = CBool(tmp_short)

        tmp_short = UnHex(src)
        If (tmp_short < 0) Then
            sms_vp_deserialize = -1
            Exit Function
        End If
        src = Mid(src, 3)

        Select Case tmp_short
            Case 0
                ' The seconds form needs eight more digits before UnHex32 is called.
                If (Len(src) < 8) Then
                    Beep()
                    MsgBox("Not enough chars in sms_vp_deserialize()", MsgBoxStyle.Critical, _
                        "Error -1")
                    sms_vp_deserialize = -1
                    Exit Function
                End If
                ' UnHex32 returns -1 on failure, so that value is treated as an error.
                Data.seconds = CType(UnHex32(src), Integer)
                If (Data.seconds = -1) Then
                    sms_vp_deserialize = -1
                    Exit Function
                End If
                ' UnHex32 does not move the cursor, so the eight digits are skipped here.
                src = Mid(src, 9)
            Case Else
                Dim tmp_status As Short
                ' Any nonzero selector reads a timestamp, which removes its own 14 digits from
                ' src.
                tmp_status = CType(sms_timestamp_deserialize(Data.timestamp, src), Short)
                If (tmp_status <> 0) Then
                    sms_vp_deserialize = tmp_status
                    Exit Function
                End If
        End Select
    End Function

    ''' <summary>
    ''' Formats the low eight bits of any value as exactly two uppercase hex digits, with a leading
    ''' zero where needed: 10 gives 0A, 300 gives 2C and -1 gives FF.
    ''' </summary>
    Private Function ToHex(ByVal Data As Long) As String
        Data = (Data And &HFF)
        If Data <= 15 Then
            Return ("0" & Hex(Data))
        Else : Return (Hex(Data))
        End If
    End Function

    ''' <summary>
    ''' Parses the first two characters of Data as one hex byte, 0 to 255, and ignores anything
    ''' after them. Presetting the result to -1 makes every failure path, the error handler
    ''' included, return -1 after a message.
    ''' </summary>
    Private Function UnHex(ByVal Data As String) As Short
        On Error GoTo err_exception

        Dim tmp As String

        UnHex = -1

        If (Len(Data) >= 2) Then
            ' The &H prefix makes IsNumeric and the numeric conversion read the two characters as
            ' hexadecimal.
            tmp = "&H" & Mid(Data, 1, 2)
            If (Not IsNumeric(tmp)) Then
                Beep()
                MsgBox("Bad parameter in UnHex()", MsgBoxStyle.Critical, "Error -1")
                Exit Function
            End If
            UnHex = CType(Int(tmp), Short)
        Else
            Beep()
            MsgBox("Not enough chars in UnHex()", MsgBoxStyle.Critical, "Error -1")
            Exit Function
        End If

exit_function:
        Exit Function

err_exception:
        Beep()
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error " & Err.Number)
        Resume exit_function
    End Function

    ''' <summary>
    ''' Works like UnHex but reads eight hex digits, four bytes, and returns them as Long. -1 means
    ''' failure, and callers skip the eight digits themselves.
    ''' </summary>
    Private Function UnHex32(ByVal Data As String) As Long
        On Error GoTo err_exception

        Dim tmp As String

        UnHex32 = -1

        If (Len(Data) >= 8) Then
            tmp = "&H" & Mid(Data, 1, 8)
            If (Not IsNumeric(tmp)) Then
                Beep()
                MsgBox("Bad parameter in UnHex32()", MsgBoxStyle.Critical, "Error -1")
                Exit Function
            End If
            UnHex32 = CLng(tmp)
        Else
            Beep()
            MsgBox("Not enough chars in UnHex32()", MsgBoxStyle.Critical, "Error -1")
            Exit Function
        End If

exit_function:
        Exit Function

err_exception:
        Beep()
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error " & Err.Number)
        Resume exit_function
    End Function

    ''' <summary>
    ''' Encodes one byte per character through Asc, so "AB" becomes 4142. An empty string gives
    ''' empty text.
    ''' </summary>
    Private Function ToHexStr(ByVal src As String) As String
        Dim i As Long

        ToHexStr = ""
        For i = 1 To Len(src)
            ToHexStr = ToHexStr & ToHex(Asc(Mid(src, CType(i, Integer), 1)))
        Next i
    End Function

    ''' <summary>
    ''' Encodes each character as its 16-bit code, low byte first, so "A" (65) becomes 4100, the
    ''' order UnHexStrUCS2 reads.
    ''' </summary>
    Private Function ToHexStrUCS2(ByVal src As String) As String
        Dim tmp As Short
        Dim i As Long

        ToHexStrUCS2 = ""
        For i = 1 To Len(src)
            tmp = CType(AscW(Mid(src, CType(i, Integer), 1)), Short)
            ToHexStrUCS2 = ToHexStrUCS2 & ToHex(tmp) & _
                ToHex(tmp \ &H100)
        Next
    End Function

    ''' <summary>
    ''' Decodes tmp_size bytes from the front of src into characters with Chr. It does not shorten
    ''' src, so callers move their cursor by tmp_size * 2 afterwards. A size of 0, or too few
    ''' digits, gives an empty string.
    ''' </summary>
    Private Function UnHexStr(ByVal src As String, _
        ByVal tmp_size As Long) As String
        Dim tmp, i As Long
        Dim pSz As String

        UnHexStr = ""
        If tmp_size = 0 Then
            Exit Function
        End If

        If (Len(src) < (tmp_size * 2)) Then
            Beep()
            MsgBox("Not enough chars in UnHexStr()", MsgBoxStyle.Critical, "Error -1")
            Exit Function
        End If

        pSz = ""
        For i = 0 To tmp_size - 1
            ' Byte i sits at character position i * 2 + 1, so byte 2 is read from positions 5 and
            ' 6.
            tmp = UnHex(Mid(src, CType((i * 2) + 1, Integer), 2))
            pSz += Chr(CType(tmp, Integer))
        Next
        UnHexStr = pSz
    End Function

    ''' <summary>
    ''' Decodes tmp_size bytes, which must be an even count, into tmp_size / 2 characters. Each pair
    ''' is low byte then high byte, so 4100 becomes "A". A zero, short or odd size gives an empty
    ''' string.
    ''' </summary>
    Private Function UnHexStrUCS2(ByVal src As String, ByVal tmp_size As Long) As String
        Dim tmp1, tmp2 As Short
        Dim i As Long
        Dim pSz As String

        UnHexStrUCS2 = ""

        If (tmp_size = 0) Then
            Exit Function
        End If

        If (Len(src) < (tmp_size * 2)) Then
            Beep()
            MsgBox("Not enough chars in UnHexStrUCS2()", MsgBoxStyle.Critical, "Error -1")
            Exit Function
        End If

        ' An odd byte count cannot form whole 16-bit characters, so it is refused.
        If ((tmp_size Mod 2) = 1) Then
            Beep()
            MsgBox("In UnHexStrUCS2(): Bad UCS2 string (odd number of bytes)", MsgBoxStyle.Critical, _
                "Error -1")
            Exit Function
        End If

        pSz = ""
        ' i steps over byte indexes two at a time. Bytes i and i + 1 give the low and high halves
        ' of one character code.
        For i = 0 To tmp_size - 2 Step 2
            tmp1 = UnHex(Mid(src, CType(i * 2 + 1, Integer), 2))
            tmp2 = UnHex(Mid(src, CType((i + 1) * 2 + 1, Integer), 2))
            pSz += ChrW(tmp2 * &H100 + tmp1)
        Next
        UnHexStrUCS2 = pSz
    End Function

    ''' <summary>
    ''' Returns True as soon as one character has a code above 255, meaning it does not fit in one
    ''' byte. Empty text, or text with only lower codes, returns False.
    ''' </summary>
    Public Function IsUCS2(ByVal s As String) As Boolean
        On Error GoTo err_exception
        IsUCS2 = False

        If Len(s) = 0 Then Exit Function

        Dim i As Long
        For i = 1 To Len(s)
            ' AscW gives the 16-bit code regardless of code page, so the test does not depend on
            ' system settings.
            If AscW(Mid(s, CType(i, Integer), 1)) > 255 Then
                Return True
            End If
        Next

        Exit Function

err_exception:
        Beep()
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error " & Err.Number)
        Exit Function
    End Function

End Module
