''' <summary>
''' Checks at startup that a serial number is registered, and ends the process when it is not.
''' Verficar_NumeroSerie first fills the shared list mvarClavesBasicas through
''' Cargar_CodigosInternosRegistro. It then reads an encrypted value from the per-user VB settings
''' store and decrypts it with AES_Decrypt. If the result is not in the list, it shows frmSerial and
''' keeps running only if that form reports success. AES_Encrypt and AES_Decrypt derive the same
''' 256-bit key from a pass phrase, so a string encrypted by one with a given pass decrypts with the
''' other.
''' </summary>
Module ModClv

  ''' <summary>
  ''' Accepted plain-text codes, shared by the whole module; it stays empty until
  ''' Cargar_CodigosInternosRegistro runs, so Verficar_NumeroSerie must load it before doing any
  ''' lookup.
  ''' </summary>
  Public mvarClavesBasicas As New List(Of String)

  ''' <summary>
  ''' Runs the full check and returns normally only when the stored code matches or the serial
  ''' dialog reports success; every other path, including any exception, terminates the process with
  ''' End.
  ''' </summary>
  Public Sub Verficar_NumeroSerie()

    Try

      'Validar el NumeroSerie
      Cargar_CodigosInternosRegistro()

      'Desencriptando la Clave almacenada en el Registro
      Dim mvarClave As String = AES_Decrypt(GetSetting("TeruelExEc", "Reg", "key", ""), CTE_LLAVE)
      ' List.IndexOf uses the default string equality, which is exact and case-sensitive, and
      ' returns -1 when the decrypted value is absent. A failed decryption yields an empty result,
      ' which is looked up like any other value.
      If mvarClavesBasicas.IndexOf(mvarClave) <= -1 Then
        ' Se solicita el NumeroSerie y Si el NumeroSerie no es Valido, se cierra la Aplicacion
        frmSerial.ShowDialog()
        ' The outcome is taken from a public field on the form's default instance, not from the
        ' dialog result.
        If Not frmSerial.mvarNumeroSerieCorrecto Then
          End
        End If
      End If

    Catch ex As Exception
      ' Sin un NumeroSerie verificado, se cierra la Aplicacion
      End
    End Try

  End Sub

  ''' <summary>
  ''' Encrypts the ASCII bytes of input with a key derived from pass and returns Base64 text.
  ''' Characters outside ASCII become question marks before encryption, so they do not survive a
  ''' round trip.
  ''' </summary>
  Public Function AES_Encrypt(input As String, pass As String) As String

    ' RijndaelManaged keeps its default 128-bit block and PKCS7 padding here; only the key and
    ' mode are set below.
    Dim AES = New System.Security.Cryptography.RijndaelManaged
    Dim Hash_AES = New System.Security.Cryptography.MD5CryptoServiceProvider
    Dim encrypted As String
    Try
      ' An upper bound of 31 gives 32 bytes, so the key assigned below is 256 bits.
      Dim hash(31) As Byte
      ' MD5 always yields 16 bytes, whatever the length of pass.
      Dim temp As Byte() = Hash_AES.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(pass))
      Array.Copy(temp, 0, hash, 0, 16)
      ' The second copy overlaps the first at index 15. The result is hash(0..14) = temp(0..14),
      ' then hash(15..30) = temp(0..15), and hash(31) stays zero. Decrypt builds the identical
      ' array, so both sides agree on the key.
      Array.Copy(temp, 0, hash, 15, 16)
      AES.Key = hash
      ' ECB encrypts each 16-byte block on its own, so no IV is set and equal plaintext blocks
      ' give equal ciphertext blocks.
      AES.Mode = System.Security.Cryptography.CipherMode.ECB
      Dim DESEncrypter As System.Security.Cryptography.ICryptoTransform = AES.CreateEncryptor
      Dim Buffer As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(input)
      ' With PKCS7 padding, the output is rounded up to whole 16-byte blocks. For example, a
      ' 10-character input pads to 16 bytes and gives 24 Base64 characters, while a 16-character
      ' input gains a full padding block, becoming 32 bytes and 44 characters.
      encrypted = Convert.ToBase64String(DESEncrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
    Catch ex As Exception
      ' Any failure, such as a null argument, is reported as an empty string rather than an
      ' exception, so callers cannot tell a failure from a genuinely empty result.
      encrypted = ""
    End Try
    Return encrypted

  End Function

  ''' <summary>
  ''' Reverses AES_Encrypt: it decodes Base64, decrypts with the same derived key and mode, and
  ''' reads the bytes back as ASCII. It must be given the same pass that was used to encrypt.
  ''' </summary>
  Public Function AES_Decrypt(input As String, pass As String) As String

    Dim AES = New System.Security.Cryptography.RijndaelManaged
    Dim Hash_AES = New System.Security.Cryptography.MD5CryptoServiceProvider
    Dim decrypted As String
    Try
      ' Same 32-byte key layout as in AES_Encrypt; both copies below must stay identical to the
      ' encrypt side, or no stored value will decrypt.
      Dim hash(31) As Byte
      Dim temp As Byte() = Hash_AES.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(pass))
      Array.Copy(temp, 0, hash, 0, 16)
      Array.Copy(temp, 0, hash, 15, 16)
      AES.Key = hash
      ' Mode must match the encryptor, and with ECB there is no IV to carry alongside the
      ' ciphertext.
      AES.Mode = System.Security.Cryptography.CipherMode.ECB
      Dim DESDecrypter As System.Security.Cryptography.ICryptoTransform = AES.CreateDecryptor
      ' Text that is not valid Base64, or whose length is not a multiple of the block size, throws
      ' here or in TransformFinalBlock, and ends in the catch below.
      Dim Buffer As Byte() = Convert.FromBase64String(input)
      ' A wrong pass usually fails the padding check and throws, but it can also produce garbage
      ' that is returned as text; bytes above 127 decode as question marks.
      decrypted = System.Text.ASCIIEncoding.ASCII.GetString(DESDecrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
    Catch ex As Exception
      ' An empty string on failure lets Verficar_NumeroSerie treat an unreadable or missing
      ' registry value as a code that is not in the list.
      decrypted = ""
    End Try
    Return decrypted

  End Function

  ''' <summary>
  ''' Appends every code on each call and never clears the list, so calling it twice leaves
  ''' duplicates. IndexOf still finds the first copy, so lookups behave the same.
  ''' </summary>
  Public Sub Cargar_CodigosInternosRegistro()

    ' Any exception part way through leaves the list holding only the codes added before it.
    Try
      ' There are 148 entries, each 50 characters long. A decrypted registry value must equal one
      ' of them exactly to pass the check.
      mvarClavesBasicas.Add("46K4BRKO0620VR7833R637B04TO388A6T2R4G8IO71155ETVHL")
      mvarClavesBasicas.Add("R1AE3OO10V43Q2KGXL547B6477O0MI8N0157543B1WOHNWH2D7")
      mvarClavesBasicas.Add("XMX27H2V0GJ1H67Y765D2L2E37O0A4D5L36GFXK771QMW7F661")
      mvarClavesBasicas.Add("BX734T5D008YL2QR51HH5E51XMOX7V8K443CTH11L48H6U3ICD")
      mvarClavesBasicas.Add("2P60K17608JHJ2780Q5H8X25VJO068J0D01B467R2OU575FL35")
      mvarClavesBasicas.Add("OOM8KL1E0Y735AG54008S6FUA8O0QO7RQUU32CASTD64IX0168")
      mvarClavesBasicas.Add("1RM664N50Y7YS5GEDP5U6F6M7ROW7DN2K41OA262U0FTY27VL7")
      mvarClavesBasicas.Add("OTWP2GA7160T4Y08J6UO1CE8SJOH0582I5NO72KX82V7337P8E")
      mvarClavesBasicas.Add("A3L88KIJ180BW2B4764T683082OPN5TLH7366J758407V0UU37")
      mvarClavesBasicas.Add("12237J031J8G5F1874471XQF6UOP0Q034J1BV5IIS24N5267WV")
      mvarClavesBasicas.Add("5LVBVRM8155I3WVRMJ20V647I2OTQF07GC6G44P5YBPO7KW30J")
      mvarClavesBasicas.Add("7B066QAC1P8QX8E3024NW2MACMOPY81A0V8M624F14G8CNL130")
      mvarClavesBasicas.Add("X26M5D6M15R474F3FC4BK1DJ6GOO470LAFQAUWJEBS42753AO1")
      mvarClavesBasicas.Add("61I782J22FXL2L166A1J423WF5OP82P2IUSGLROQLW3T4ENM5Q")
      mvarClavesBasicas.Add("0518DNHD2OST1VNX54JP07RU7AO30V3H0X11P48YV2285A3G6J")
      mvarClavesBasicas.Add("MX2ES44O263700725F5N4IF7P5O57EU74U7Y54JNRG6O33XWST")
      mvarClavesBasicas.Add("AJ02Q8682G1IDQO50EM00R3A0LO2U746FUI87751MB1LV02QWU")
      mvarClavesBasicas.Add("NW53F867230CSQQOEPCWNL4M84OD5UV827T1E1U536FE3C7857")
      mvarClavesBasicas.Add("L8GEABVJ213C203Q3YA455H5J0O2J0QF3X778O0EI724BIFV24")
      mvarClavesBasicas.Add("4B40KTI82V4D7277BL7C7C1S5EO57851I20LQ310S35PR8S4V1")
      mvarClavesBasicas.Add("2MC5W5WA24V18423010R37LBY2OUBM4142RIKN2L03JAUB574S")
      mvarClavesBasicas.Add("I81UUGGI3048227C18105130B6ODV5001N01NJ70N5RVCPVESQ")
      mvarClavesBasicas.Add("4420654V3U61E2P6UY0UGIFYQ1O121D3VI1YDF51MAD5G8CDS7")
      mvarClavesBasicas.Add("2B485H083JOT74N4417MJRVCIXO76X4F83I21XYYALR741G1H4")
      mvarClavesBasicas.Add("7NU617D23ITGN65EAJGF0Y8664OSFM1726P53N5J2T26TE4GY0")
      mvarClavesBasicas.Add("Q51NH3B234XR7P50BMU2IC44MBOKJ74PN6558PKK5M7478D6T5")
      mvarClavesBasicas.Add("6T377MRL3V7Y181H7RSVHGP761O2J0120C4M5N4L8O4X2YE75S")
      mvarClavesBasicas.Add("J5T1M4O23E66665YD77D11D7BGOG4GNN0VVIIC8BL71F3CAC7K")
      mvarClavesBasicas.Add("13005HY83336MQX74NJ1COFH0QO253A22KGR2W022DK714FJPB")
      mvarClavesBasicas.Add("207WO5283X6M10A7GO75HB7R6UOR0B7Q067IK051UUP1IMXM7X")
      mvarClavesBasicas.Add("63T3405B3ABWL282KOA65L56TBO112S5HPTE8M44F42M83N628")
      mvarClavesBasicas.Add("34M18M3031PNVH6W0C0HPBS642O7QY854IBOJPM5P1NS0R068X")
      mvarClavesBasicas.Add("4C5CAQCB34HW4LFYE84Q4W1V5BOI75820C857872285S75AM25")
      mvarClavesBasicas.Add("QM380LLT44B673L70KP160P8DIODC83HOXL17WKT55PD681AYQ")
      mvarClavesBasicas.Add("G4F872714R5042J1LNVA5BHPI6OG208F82TV81WQN58D83M34O")
      mvarClavesBasicas.Add("0S06LMQ7441574266NSJW453XWOD771MC51X6HK4VTK7KP08LJ")
      mvarClavesBasicas.Add("IRC402QY4NR7NI5NK2HJM85677O465O1SVP76KJ15A17HO8201")
      mvarClavesBasicas.Add("6I66E5WQ5E5530TXLQMN6WC7PSO0C56N3I7T5C7T4VA7AH5N3W")
      mvarClavesBasicas.Add("1D4X4L6B5FG7F441NG63N4E2NKOM7H1KSDM4POG45PXVWH256P")
      mvarClavesBasicas.Add("K677EG8Y5730NCM42D535DEO50OG8C68SP5CMG67G7Y1HLU4HN")
      mvarClavesBasicas.Add("R32A2PP85DO64K1QY3NK53VI70O7HB2VB12U3BQ2866A064503")
      mvarClavesBasicas.Add("L8SR453B5D6H1711516KQWOOG3OJ7WA7KQIKLA4QYYL20U18EF")
      mvarClavesBasicas.Add("J1A5VHC652CI85RC7R7QKBU54COGG16FIUVBTE5T8802F8MRTY")
      mvarClavesBasicas.Add("0MC35JD65D1YD4511L05GRJ784OT46406C8J3114K8782B435I")
      mvarClavesBasicas.Add("SI66K28D57STDF22636PWEQC62O5164L8P08044SLI3104JTE0")
      mvarClavesBasicas.Add("DI20Q8OV5I8DQ140SMM1J1UATLO6W2A73B61FAD6Q65JE7E8PL")
      mvarClavesBasicas.Add("H55N2B205R714TM007Q88F3265OA8Y3LBUM43M064AR3WPOW34")
      mvarClavesBasicas.Add("865T4D806P7C364GT2REWL2GBNOR3N33OK5SK5VW6V78N0077Y")
      mvarClavesBasicas.Add("65766EB36JJ7LVQ2HB6530U30BOLP3686OTDXUSB47868UH485")
      mvarClavesBasicas.Add("3434X3346484WDN8FM0HH052FJOJ868YQA7J325T0T85U11N1M")
      mvarClavesBasicas.Add("CX3MY84C62R20484N32V0BA3I0OUV21GMP556C1ML7P7OQ3877")
      mvarClavesBasicas.Add("03VK2P6R6A7G1X73U74TV1K56AOC521226H138J48LPMHN0FSF")
      mvarClavesBasicas.Add("UGRSDN5B64MKOBJS24FR07L511O161BUSE67ER61WMGFPF0JI7")
      mvarClavesBasicas.Add("G1PR64SQ64N7NXA63YX04RX5RHOXF3IMLGDQ1000K0S40GFJC5")
      mvarClavesBasicas.Add("GY77CI70641U067RI08F61S0C6OI3DG0W06HIY5OA30J285II6")
      mvarClavesBasicas.Add("123W45EO7550S8FLL412G4J0G7OJU7DW4F4U77VL41O57GPXM1")
      mvarClavesBasicas.Add("242018V77102LL05813362634IO2P280027RU305X7TGCHM84K")
      mvarClavesBasicas.Add("K1VRBXB2732NO4DNGAOCU0IOJBO8C18300ADE2V7U0VWPX5L08")
      mvarClavesBasicas.Add("XVBKT4P078C387H5YDX61IDWM8O5442FFOD5X0TFB4GB6K4T84")
      mvarClavesBasicas.Add("JV4J18LM7420W5738006NSV6J5OM8D0T47HAD708671PX53QA5")
      mvarClavesBasicas.Add("JFYF8ABT7X1143026FT0NM668KOIQCFWDSOVAA0RB085EM3AUU")
      mvarClavesBasicas.Add("6UJS02XP7FF8U143UN3K40A7R0OFMLJU8YX8D4F425N5D2264L")
      mvarClavesBasicas.Add("H54S0Q4H7F65N7RKD5P3VNN76AOLE158Y3DG1WD24735HAS471")
      mvarClavesBasicas.Add("U2DLHC2P7QV4LE18R2S4W6FLFPOVP4614P65L3X8U41OF50872")
      mvarClavesBasicas.Add("W61M1358735F727124PLR4GUNCO2388DT850YWR4002O370BB8")
      mvarClavesBasicas.Add("0A104U4G8T331AMNKA4ELO816IO2687V0OK8H80V61DK5H0F2P")
      mvarClavesBasicas.Add("H4KXV72885MRW4R0DW600668OKOM0JI55454C218CV7B4KP26H")
      mvarClavesBasicas.Add("B3RY6L108QQDMNHWTVV2OBXM7EOEG7H31FA5F1667MWU3I78FF")
      mvarClavesBasicas.Add("CEV62SHM8SO2484VXSCWW23O8EOXRL2GM5K005DYC4F66S7P4B")
      mvarClavesBasicas.Add("L5Y7SNPN8861U8U71U23755X0FO47F7I6Y77OF36GT0P7D17C6")
      mvarClavesBasicas.Add("5YGO0E1C8L31GW71MFDDIXU0OPOU6I1NRKOL1U25Y468SCQ576")
      mvarClavesBasicas.Add("08J5R3RAA4K8D7G0777B40A64KOKXU783YS0WC2FO5KVSC63AB")
      mvarClavesBasicas.Add("I8XBWG1MAS82U63LV46AFA5683OPGIN5H1FPQ3IYK74PMV0HN8")
      mvarClavesBasicas.Add("4SBSK671A0QI824114OS1RE045O342O678E0LF6DOB24YVHFDX")
      mvarClavesBasicas.Add("57MDKPBYA3V2S5VMU2GUS1420EODCC7QU2S6N2NL1A43V82NO1")
      mvarClavesBasicas.Add("4671F2V1C37A5YQ8PAJ24PVH38O1W1C72333732DBEGP1MQWAO")
      mvarClavesBasicas.Add("V1OHE05PC0LNI581564B8TC070OL5E3R7DU2D05J7RE6J5828J")
      mvarClavesBasicas.Add("HS534IQGC85T0LPJS70PKS602YO4OQ508CL3YMR343LEPC042Y")
      mvarClavesBasicas.Add("G415QG86CB1PC72T3NK6PC741CO2166FAF3UJY0WKOCSIRY35A")
      mvarClavesBasicas.Add("4000TF0LCB4T37KV5WA8NHKX01OYR0L1Y5N8V3X42DRQ577M5D")
      mvarClavesBasicas.Add("5LC73Q6MD5OALX03J848776KF5O25Y175LFF34056EHYWQX18X")
      mvarClavesBasicas.Add("13M43MPND0CO783B785328V01WOVK5026FGUX75OJ248O5C33E")
      mvarClavesBasicas.Add("6VJ8EW5GDYSYPK0QTXPHUNS50KOST10V214YB80N2KM1002483")
      mvarClavesBasicas.Add("4OU662EKDQ38DN78E7M5HP717PO037H241UIAOD5E148KF655Y")
      mvarClavesBasicas.Add("02K534X7ETR84A5032471EN1BNO8JHYOLL68J7VY83TL725I8K")
      mvarClavesBasicas.Add("5E6327YVE770DRF3Q157L4QTFOO145O5E54RQ4S76V3MT2GE67")
      mvarClavesBasicas.Add("RTU448U1EKUN5K64PW0XBOH70UO2M57Q608Q2K0LL453875637")
      mvarClavesBasicas.Add("CA62J126F64EV8B5CYIG3WKUG1O6CD67CQ13IYQ4Q0TWX6L180")
      mvarClavesBasicas.Add("CAS0VTRKF054215D3O6WN2003RO2N8HNT0E4OQB7GSNMB0B30D")
      mvarClavesBasicas.Add("7MH87OTLFM543N8O88RDALY586O465KRJ73U12LEKR17TF57VW")
      mvarClavesBasicas.Add("X7DVDR43FT8C5F18MC68VV7HNDOO1H007EV0FUK103C837HI34")
      mvarClavesBasicas.Add("E6050W04GN76B7G0UAY0GN3JDAO62IA7A1DRX572K4628KQYX6")
      mvarClavesBasicas.Add("BX1EI7OUG0QL34VFFB13D5XXP5O24J085C8HL8JK1V81ILTJ47")
      mvarClavesBasicas.Add("XEG4T66CG65R42OBG70S60N1P5OV6R142S1VY7S8FQOT7PN0C3")
      mvarClavesBasicas.Add("EX34VP87H135F4HLFRU32A7172O200C47EOAYQYD6L01V2D586")
      mvarClavesBasicas.Add("KD2YH85YHI74U61HJOXOU88Y15OL24W45P63H2RL0I03XGAW2J")
      mvarClavesBasicas.Add("F82SWLWVH288RT17H2ED7QHPU6OU523S820J6HOE2U758DX610")
      mvarClavesBasicas.Add("KO2H82D8I0Y4B5431A1O5AW007OF2VJKH7SR120PAQ4273A8H4")
      mvarClavesBasicas.Add("D0238JK4IG0N2W0Y420I6G56JNOW45764VMMG3680723WLBI74")
      mvarClavesBasicas.Add("88D6B0YWI7S651MR85HP68SHI7OQ1NLYDFJ51LW80525X3C614")
      mvarClavesBasicas.Add("EODS3YC6J80V0MB8HFJ223DCGYO1P1S21RC53O25U7R772GQ4A")
      mvarClavesBasicas.Add("6MN35152JCULQ7WDC3671147LWOTM58F5O120GN0M17223IK8A")
      mvarClavesBasicas.Add("7M6YBLCBJ3CD4MUE8FY7I40W6UO8BFRO03RG7OR506W1S1L517")
      mvarClavesBasicas.Add("3PVV2DORJTAW01JQLN4EM585WAO08B1EN34K5M2F54B3YQF520")
      mvarClavesBasicas.Add("W2R1TB72JKM2432235KVA2Q8PVOQGA30P3L26O3CEIH44PS6YS")
      mvarClavesBasicas.Add("2R2G0T4WJ1R46N74C0K813TXMQOY1O53X05VW3F7Q3R7075604")
      mvarClavesBasicas.Add("BM6RLB35K6DUQUG5SQ47OO025UOCG660B636G64HXB5KXL0X15")
      mvarClavesBasicas.Add("W4G24K62LSFQI7XU3X61Y8JROEOMTQ8L5I0UVDWOSS7PV7U66T")
      mvarClavesBasicas.Add("XAMF77G6L1I3W761IV2P1F7815O00R2E31F3C041145UIDHVF6")
      mvarClavesBasicas.Add("7V3FALVVMT657XBQ432C086151OAPFVC7YBUY0S2XWGVJD155N")
      mvarClavesBasicas.Add("IUHA8LN6M2558RN3JWO53KB5G5O71M8V6E6I82B5865682G3GW")
      mvarClavesBasicas.Add("5FTFC045M0EE1C8VYK2GEV0EB8O314558S6OMKY32DM7YJLK8H")
      mvarClavesBasicas.Add("3KK2VB8KMW48653373M7GYSB2CO54616F88E8VJVA8MHO7C555")
      mvarClavesBasicas.Add("N1RXSFOKM1KFLSK50HDPU552PUO2W5138THS7P62Q4ON1O28A6")
      mvarClavesBasicas.Add("5V8J4102N661827C5W2K7YOJ4BO8362N3A033QX0H3M730RV77")
      mvarClavesBasicas.Add("P756IM6XN5U25Y4X5X0A76C52FOWD607P60310M0522N131755")
      mvarClavesBasicas.Add("5Q362I8GOBG3QT4HJ46F01E7D0O63X410G358LTUQ3UY87Q1KT")
      mvarClavesBasicas.Add("4086Y382P5Q46BU070B6D57W85O8CY6F1T2B08HULO5VPFA5MP")
      mvarClavesBasicas.Add("QAK1A4L7PYI6J3MOTTJHNK3747OQQFOQS0BV0MXFO1B4N525G7")
      mvarClavesBasicas.Add("45B7WLG6QOC72W8R6H3Y0LB14UOHS0S3E7T6MEJ8888V113DYR")
      mvarClavesBasicas.Add("20P2FF2WQ1GNYQNP5I5QVSP4F0OQ66IXS5876E308J2617A0R3")
      mvarClavesBasicas.Add("01P88X70QWO0ANV603C8B7GT8EOE861K50XMRUFWH4KL3K13U2")
      mvarClavesBasicas.Add("IR8Q6274Q6GMY773B0JAKQW118OL875788BX8470FI1ONF6JW1")
      mvarClavesBasicas.Add("H7B07FX2R0AONDW66KX4SK45CIO407TTUTGGC86304K8UQ6P02")
      mvarClavesBasicas.Add("V6WT47I2R6PXXAESA2643HH7PNONG773K7L8SO37L4005QL614")
      mvarClavesBasicas.Add("0E8OYGKIRC0847A6M75LHC688AOIL320RP1NDG3PEDW722S5R4")
      mvarClavesBasicas.Add("11B0CP10R0APIEOX47FFQ35LT2O7Q2307VH8SA0835D20543J0")
      mvarClavesBasicas.Add("61DK3KJBR1H28GVX5BXKMF1TD0OTA0OJK5X0O5Y5C5KS334UV2")
      mvarClavesBasicas.Add("K1536TBFSN3D2R8C28M74H5W7XO5QMA756I88F3FXOCPXEAQWU")
      mvarClavesBasicas.Add("6V67T155SDRW4UGG6381URHI85ONFI1OVK1251X6V4B1NJP2RV")
      mvarClavesBasicas.Add("12U51AK4T0RT0O2F1N6486HGA0O02Q13R7T2LSPRH30N84I218")
      mvarClavesBasicas.Add("TPG24I2PTI177YUS0U86S36K3QO0C8P53VLG86Q8KH12TW81R1")
      mvarClavesBasicas.Add("21U754IKTU31P8C5URXGWP2802O021E7F4J3B76YHLIE33G22V")
      mvarClavesBasicas.Add("E15O2112T6UH8UC25NN388E630O363G185AD2H8631NN1O45TU")
      mvarClavesBasicas.Add("8NX0JQU7UO46H38R8316S2A275ODNKAGS67NBKG5173L2WS515")
      mvarClavesBasicas.Add("E7WP0P51VG10L31474V3C0314YOOR1E4BB08C41WLQMXB7430J")
      mvarClavesBasicas.Add("6UEAY1E7WY7R41DP7381RAOVB3O53Y44PQ773I81QKH1L567S0")
      mvarClavesBasicas.Add("33K740Q3WV4INFT87P64EK41VYO4I1BJNSM62821WW4I4N23UI")
      mvarClavesBasicas.Add("5X807W11WS77787R2D0Y6Q1T13O46OS35A6R7428S6E38V8720")
      mvarClavesBasicas.Add("4R6G006RW2SO08J6G322JIKASYOAG0078ITD5RDI12EWIM603I")
      mvarClavesBasicas.Add("R4P78303W0K740PGQ5Q7ONVACWO71F57308E0778A6P3QQSD23")
      mvarClavesBasicas.Add("X08MCPH4WQ115M110X66C7V2C7OEO387VB43K8FRA33K14B7YC")
      mvarClavesBasicas.Add("5N5H1G1OW7I43URT3DOG5UL2TSOJ8V86I4I10B1YYAV6P30505")
      mvarClavesBasicas.Add("V7H6813WX4RC52PH358P4RF6V7OAH04PR47Y1401MU8V6QB8QI")
      mvarClavesBasicas.Add("X6H356S8XW0GDOT6EGSR4L6N54O360U814516888K156G28K07")
      mvarClavesBasicas.Add("1U4843S4YU34050C1G52TPHRLCOYO6TL07AT0632L53PC627JG")
      mvarClavesBasicas.Add("8M3NTM8HYI8RST2VIMJJ71G1FMO65ILM2W7PL27352RR0HTTV4")
      ' The last entry; adding or removing codes only changes which decrypted values
      ' Verficar_NumeroSerie accepts.
      mvarClavesBasicas.Add("H4V5EW7HYLAR7U3WO57X6X8TE7OULM80DAOIBRL47B713PH34L")
    Catch ex As Exception
    End Try

  End Sub

End Module
