''' <summary>
''' Address constants and conversions for the processor. Addresses are strings. The conversions turn
''' user units into the processor's fixed-point integers and back, scaled by 2^23, 2^29 or 2^31
''' depending on the parameter. Each encoder (…PuntoFijo) has a decoder that must use the same scale
''' and offsets.
''' </summary>
Module mdlVarCobraNet
    ''' <summary>
    ''' RX bundle n is "4(n−1)100", so "40100" to "47100", and TX bundles follow at "50100". These
    ''' look decimal, but the DSP addresses below are hexadecimal, so all addresses stay strings.
    ''' </summary>
    Public Const rxBundle1 = "40100"
    ''' <summary>
    ''' OID_rxBundle maps rxBUNDLE_2, which is 2, to this value. Only the second digit changes from
    ''' one RX bundle to the next, and the trailing "1100" stays fixed. The subchannels of this
    ''' bundle keep the "41" prefix but carry "2" in the third position, so they run from "41200" to
    ''' "41207".
    ''' </summary>
    Public Const rxBundle2 = "41100"
    Public Const rxBundle3 = "42100"
    Public Const rxBundle4 = "43100"
    Public Const rxBundle5 = "44100"
    Public Const rxBundle6 = "45100"
    Public Const rxBundle7 = "46100"
    ''' <summary>
    ''' This is the highest RX bundle and the result of OID_rxBundle(8). A ninth bundle would follow
    ''' the pattern as "48100", but OID_rxBundle has no case for 9. It returns an empty string for
    ''' 9.
    ''' </summary>
    Public Const rxBundle8 = "47100"
    ''' <summary>
    ''' TX addresses start with 5 where RX addresses start with 4, so the first digit alone
    ''' separates the two directions. TX bundle n is "5" &amp; (n − 1) &amp; "100", so this first TX
    ''' bundle is "50100". OID_txBundle(1) returns it.
    ''' </summary>
    Public Const txBundle1 = "50100"
    Public Const txBundle2 = "51100"
    Public Const txBundle3 = "52100"
    ''' <summary>
    ''' This is the fourth and last TX bundle, which matches MAX_txBUNDLE = 4. OID_txBundle returns
    ''' an empty string for 5, although the RX side accepts up to 8.
    ''' </summary>
    Public Const txBundle4 = "53100"
    ''' <summary>
    ''' Subchannel s of RX bundle b is the bundle prefix, then "2", then s − 1: rxSubMap3B2 =
    ''' "41202".
    ''' </summary>
    Public Const rxSubMap1B1 = "40200"
    ''' <summary>
    ''' Worked example of the subchannel rule for subchannel 2 of bundle 1: the prefix "40", then
    ''' "2", then 2 − 1 = 1, gives "40201". The bundle address itself, "40100", has "1" in that
    ''' third position.
    ''' </summary>
    Public Const rxSubMap2B1 = "40201"
    Public Const rxSubMap3B1 = "40202"
    Public Const rxSubMap4B1 = "40203"
    Public Const rxSubMap5B1 = "40204"
    Public Const rxSubMap6B1 = "40205"
    Public Const rxSubMap7B1 = "40206"
    Public Const rxSubMap8B1 = "40207"
    ''' <summary>
    ''' Subchannel 1 of bundle 2. Its last two digits are "00" because the address digit is one less
    ''' than the subchannel number. OID_rxSubMap(2, 1) and OID_rxSubMap_Rx2(1) both return this
    ''' value.
    ''' </summary>
    Public Const rxSubMap1B2 = "41200"
    Public Const rxSubMap2B2 = "41201"
    Public Const rxSubMap3B2 = "41202"
    Public Const rxSubMap4B2 = "41203"
    Public Const rxSubMap5B2 = "41204"
    Public Const rxSubMap6B2 = "41205"
    Public Const rxSubMap7B2 = "41206"
    Public Const rxSubMap8B2 = "41207"
    Public Const rxSubMap1B3 = "42200"
    Public Const rxSubMap2B3 = "42201"
    Public Const rxSubMap3B3 = "42202"
    Public Const rxSubMap4B3 = "42203"
    Public Const rxSubMap5B3 = "42204"
    Public Const rxSubMap6B3 = "42205"
    Public Const rxSubMap7B3 = "42206"
    Public Const rxSubMap8B3 = "42207"
    Public Const rxSubMap1B4 = "43200"
    Public Const rxSubMap2B4 = "43201"
    Public Const rxSubMap3B4 = "43202"
    Public Const rxSubMap4B4 = "43203"
    Public Const rxSubMap5B4 = "43204"
    Public Const rxSubMap6B4 = "43205"
    Public Const rxSubMap7B4 = "43206"
    Public Const rxSubMap8B4 = "43207"
    Public Const rxSubMap1B5 = "44200"
    Public Const rxSubMap2B5 = "44201"
    Public Const rxSubMap3B5 = "44202"
    Public Const rxSubMap4B5 = "44203"
    Public Const rxSubMap5B5 = "44204"
    Public Const rxSubMap6B5 = "44205"
    Public Const rxSubMap7B5 = "44206"
    Public Const rxSubMap8B5 = "44207"
    Public Const rxSubMap1B6 = "45200"
    Public Const rxSubMap2B6 = "45201"
    Public Const rxSubMap3B6 = "45202"
    Public Const rxSubMap4B6 = "45203"
    Public Const rxSubMap5B6 = "45204"
    Public Const rxSubMap6B6 = "45205"
    Public Const rxSubMap7B6 = "45206"
    Public Const rxSubMap8B6 = "45207"
    Public Const rxSubMap1B7 = "46200"
    Public Const rxSubMap2B7 = "46201"
    Public Const rxSubMap3B7 = "46202"
    Public Const rxSubMap4B7 = "46203"
    Public Const rxSubMap5B7 = "46204"
    Public Const rxSubMap6B7 = "46205"
    Public Const rxSubMap7B7 = "46206"
    Public Const rxSubMap8B7 = "46207"
    Public Const rxSubMap1B8 = "47200"
    Public Const rxSubMap2B8 = "47201"
    Public Const rxSubMap3B8 = "47202"
    Public Const rxSubMap4B8 = "47203"
    Public Const rxSubMap5B8 = "47204"
    Public Const rxSubMap6B8 = "47205"
    Public Const rxSubMap7B8 = "47206"
    ''' <summary>
    ''' This is the highest RX subchannel address. Eight bundles with eight subchannels give 64 RX
    ''' subchannel constants, from "40200" to this one.
    ''' </summary>
    Public Const rxSubMap8B8 = "47207"
    ''' <summary>
    ''' Same layout for TX: txSubMap5B4 = "53204".
    ''' </summary>
    Public Const txSubMap1B1 = "50200"
    ''' <summary>
    ''' Worked TX example: bundle 1 gives "50", then "2", then subchannel 2 − 1 = 1, so "50201".
    ''' OID_txSubMap(1, 2) returns it as an Object holding this string.
    ''' </summary>
    Public Const txSubMap2B1 = "50201"
    Public Const txSubMap3B1 = "50202"
    Public Const txSubMap4B1 = "50203"
    Public Const txSubMap5B1 = "50204"
    Public Const txSubMap6B1 = "50205"
    Public Const txSubMap7B1 = "50206"
    Public Const txSubMap8B1 = "50207"
    Public Const txSubMap1B2 = "51200"
    Public Const txSubMap2B2 = "51201"
    Public Const txSubMap3B2 = "51202"
    Public Const txSubMap4B2 = "51203"
    Public Const txSubMap5B2 = "51204"
    Public Const txSubMap6B2 = "51205"
    Public Const txSubMap7B2 = "51206"
    Public Const txSubMap8B2 = "51207"
    ''' <summary>
    ''' This is the first subchannel of TX bundle 3. The bundle prefix "52" comes from txBundle3,
    ''' "52100", and the third digit changes from 1 to 2.
    ''' </summary>
    Public Const txSubMap1B3 = "52200"
    Public Const txSubMap2B3 = "52201"
    Public Const txSubMap3B3 = "52202"
    Public Const txSubMap4B3 = "52203"
    Public Const txSubMap5B3 = "52204"
    Public Const txSubMap6B3 = "52205"
    Public Const txSubMap7B3 = "52206"
    Public Const txSubMap8B3 = "52207"
    Public Const txSubMap1B4 = "53200"
    Public Const txSubMap2B4 = "53201"
    Public Const txSubMap3B4 = "53202"
    Public Const txSubMap4B4 = "53203"
    Public Const txSubMap5B4 = "53204"
    Public Const txSubMap6B4 = "53205"
    Public Const txSubMap7B4 = "53206"
    ''' <summary>
    ''' This is the last of the 32 TX subchannel constants, four bundles of eight. OID_txSubMap(4,
    ''' 8) and OID_txSubMap_Tx4(8) return it.
    ''' </summary>
    Public Const txSubMap8B4 = "53207"
    ''' <summary>
    ''' From here on the values are hexadecimal digit strings ("7600A" follows "76009"), so sort or
    ''' step them as hex, not as decimal text.
    ''' </summary>
    Public Const CS496122_NetRXLevels_g1 = "76001"
    ''' <summary>
    ''' NetRX gain n is 76000 + n, with ramp at n = 0. The nine values 76000 to 76008 read the same
    ''' in hex and in decimal, so the hex rule first makes a difference in the DAI group below.
    ''' </summary>
    Public Const CS496122_NetRXLevels_g2 = "76002"
    Public Const CS496122_NetRXLevels_g3 = "76003"
    Public Const CS496122_NetRXLevels_g4 = "76004"
    Public Const CS496122_NetRXLevels_g5 = "76005"
    Public Const CS496122_NetRXLevels_g6 = "76006"
    Public Const CS496122_NetRXLevels_g7 = "76007"
    ''' <summary>
    ''' This is the highest NetRX gain. The DAI ramp follows directly at 76009, so the two level
    ''' groups fill one unbroken range from 76000 to 76011.
    ''' </summary>
    Public Const CS496122_NetRXLevels_g8 = "76008"
    ''' <summary>
    ''' Ramp sits just below g1, and these two input level groups have no holdcount, unlike the
    ''' NetTX and DAO groups further down.
    ''' </summary>
    Public Const CS496122_NetRXLevels_ramp = "76000"
    ''' <summary>
    ''' DAI gain n is the DAI ramp 76009 plus n in hex, so gain 1 is 7600A. g1 to g6 use the hex
    ''' digits A to F.
    ''' </summary>
    Public Const CS496122_DAILevels_g1 = "7600A"
    Public Const CS496122_DAILevels_g2 = "7600B"
    Public Const CS496122_DAILevels_g3 = "7600C"
    Public Const CS496122_DAILevels_g4 = "7600D"
    Public Const CS496122_DAILevels_g5 = "7600E"
    Public Const CS496122_DAILevels_g6 = "7600F"
    ''' <summary>
    ''' 7600F + 1 carries into the next hex digit, giving 76010. Read as decimal text, "76010" would
    ''' seem to follow the DAI ramp "76009" directly, which is not its place. g8 then ends the group
    ''' at 76011.
    ''' </summary>
    Public Const CS496122_DAILevels_g7 = "76010"
    Public Const CS496122_DAILevels_g8 = "76011"
    ''' <summary>
    ''' The DAI ramp is listed after g8 but sits below g1. It takes the address right after NetRX
    ''' g8, 76008.
    ''' </summary>
    Public Const CS496122_DAILevels_ramp = "76009"
    ''' <summary>
    ''' OID_GananciaTono returns this address. The three SNG values are ramp, omega and gain at
    ''' 76012, 76013 and 76014, directly after DAI g8 at 76011. The ramp comes first here as well.
    ''' </summary>
    Public Const DSP_TNO8_SNG_gain = "76014"
    ''' <summary>
    ''' OID_FrecuenciaTono returns this address. It sits between the SNG ramp and the SNG gain.
    ''' </summary>
    Public Const DSP_TNO8_SNG_omega = "76013"
    ''' <summary>
    ''' The SNG ramp is the lowest of the three SNG addresses even though it is listed last.
    ''' </summary>
    Public Const DSP_TNO8_SNG_ramp = "76012"
    ''' <summary>
    ''' Each CSI8 block uses eight consecutive addresses: inputdisable1, tc, threshold, softknee,
    ''' ratio, attack, release, bypass. Its maxrms, region and reduction sit in the 7A block.
    ''' Channels run from 8 down to 1, so CSI8_8 has the lowest address.
    ''' </summary>
    Public Const DSP_CSI8_8_MeanSquareDetector_inputdisable1 = "76015"
    ''' <summary>
    ''' CSI8_8's three 7A values are maxrms, region and reduction, at 7A003 to 7A005. They are
    ''' followed in the 7A block by the seven EQI8_8 band clips. That makes ten 7A addresses per
    ''' input channel, so CSI8_7's maxrms is 7A00D.
    ''' </summary>
    Public Const DSP_CSI8_8_MeanSquareDetector_maxrms = "7A003"
    ''' <summary>
    ''' tc is the second of the eight CSI8 addresses, 76015 + 1.
    ''' </summary>
    Public Const DSP_CSI8_8_MeanSquareDetector_tc = "76016"
    ''' <summary>
    ''' attack is the sixth CSI8 address: 76015 + 5 = 7601A. OID_Compressor_Attack(8) returns it.
    ''' </summary>
    Public Const DSP_CSI8_8_Compressor_dspattack = "7601A"
    ''' <summary>
    ''' bypass is the eighth and last CSI8 address. EQ band 1 of the same channel begins at the next
    ''' address, 7601D.
    ''' </summary>
    Public Const DSP_CSI8_8_Compressor_dspbypass = "7601C"
    ''' <summary>
    ''' ratio is the fifth address, 76015 + 4. The constants are sorted by name, so ratio is listed
    ''' before reduction and release even though attack sits above it.
    ''' </summary>
    Public Const DSP_CSI8_8_Compressor_dspratio = "76019"
    ''' <summary>
    ''' reduction is the third and last 7A value of CSI8_8. The band 1 clip follows at 7A006.
    ''' </summary>
    Public Const DSP_CSI8_8_Compressor_dspreduction = "7A005"
    ''' <summary>
    ''' release is the seventh address, between attack 7601A and bypass 7601C.
    ''' </summary>
    Public Const DSP_CSI8_8_Compressor_dsprelease = "7601B"
    ''' <summary>
    ''' region is listed after release because the names sort alphabetically. Its address, 7A004,
    ''' lies between maxrms and reduction.
    ''' </summary>
    Public Const DSP_CSI8_8_Compressor_region = "7A004"
    ''' <summary>
    ''' softknee is the fourth CSI8 address, 76015 + 3.
    ''' </summary>
    Public Const DSP_CSI8_8_Compressor_softknee = "76018"
    ''' <summary>
    ''' threshold is the third CSI8 address, 76015 + 2. OID_Compressor_ThresHold(8) returns it.
    ''' </summary>
    Public Const DSP_CSI8_8_Compressor_threshold = "76017"
    ''' <summary>
    ''' Each EQ band uses six consecutive addresses: ramp, a, b, g, minusone, holdcount, so B1 spans
    ''' 7601D–76022 and B2 starts at 76023; clip sits in the 7A block. Seven bands plus eight CSI8
    ''' addresses make 0x32 per input channel, so CSI8_7 starts 0x32 above CSI8_8.
    ''' </summary>
    Public Const DSP_EQI8_8_B1_a = "7601E"
    Public Const DSP_EQI8_8_B1_b = "7601F"
    ''' <summary>
    ''' The seven band clips of EQI8_8 run from 7A006 to 7A00C, in band order, directly after
    ''' CSI8_8's reduction.
    ''' </summary>
    Public Const DSP_EQI8_8_B1_clip = "7A006"
    Public Const DSP_EQI8_8_B1_g = "76020"
    Public Const DSP_EQI8_8_B1_holdcount = "76022"
    Public Const DSP_EQI8_8_B1_minusone = "76021"
    ''' <summary>
    ''' Within each band the ramp has the lowest address, even though alphabetical sorting lists it
    ''' last. B1 ramp equals the channel's CSI8 inputdisable1 + 8.
    ''' </summary>
    Public Const DSP_EQI8_8_B1_ramp = "7601D"
    Public Const DSP_EQI8_8_B2_a = "76024"
    Public Const DSP_EQI8_8_B2_b = "76025"
    Public Const DSP_EQI8_8_B2_clip = "7A007"
    Public Const DSP_EQI8_8_B2_g = "76026"
    Public Const DSP_EQI8_8_B2_holdcount = "76028"
    Public Const DSP_EQI8_8_B2_minusone = "76027"
    ''' <summary>
    ''' Bands step by six: B2 ramp = B1 ramp 7601D + 6 = 76023.
    ''' </summary>
    Public Const DSP_EQI8_8_B2_ramp = "76023"
    Public Const DSP_EQI8_8_B3_a = "7602A"
    Public Const DSP_EQI8_8_B3_b = "7602B"
    Public Const DSP_EQI8_8_B3_clip = "7A008"
    Public Const DSP_EQI8_8_B3_g = "7602C"
    Public Const DSP_EQI8_8_B3_holdcount = "7602E"
    Public Const DSP_EQI8_8_B3_minusone = "7602D"
    Public Const DSP_EQI8_8_B3_ramp = "76029"
    ''' <summary>
    ''' The B4 ramp is 7602F, so its a value crosses into 76030. Read as decimal text, this looks
    ''' like a jump.
    ''' </summary>
    Public Const DSP_EQI8_8_B4_a = "76030"
    Public Const DSP_EQI8_8_B4_b = "76031"
    Public Const DSP_EQI8_8_B4_clip = "7A009"
    Public Const DSP_EQI8_8_B4_g = "76032"
    Public Const DSP_EQI8_8_B4_holdcount = "76034"
    Public Const DSP_EQI8_8_B4_minusone = "76033"
    ''' <summary>
    ''' B4 ramp = 7601D + 3 × 6 = 7602F.
    ''' </summary>
    Public Const DSP_EQI8_8_B4_ramp = "7602F"
    Public Const DSP_EQI8_8_B5_a = "76036"
    Public Const DSP_EQI8_8_B5_b = "76037"
    Public Const DSP_EQI8_8_B5_clip = "7A00A"
    Public Const DSP_EQI8_8_B5_g = "76038"
    Public Const DSP_EQI8_8_B5_holdcount = "7603A"
    Public Const DSP_EQI8_8_B5_minusone = "76039"
    Public Const DSP_EQI8_8_B5_ramp = "76035"
    Public Const DSP_EQI8_8_B6_a = "7603C"
    Public Const DSP_EQI8_8_B6_b = "7603D"
    Public Const DSP_EQI8_8_B6_clip = "7A00B"
    Public Const DSP_EQI8_8_B6_g = "7603E"
    Public Const DSP_EQI8_8_B6_holdcount = "76040"
    Public Const DSP_EQI8_8_B6_minusone = "7603F"
    Public Const DSP_EQI8_8_B6_ramp = "7603B"
    Public Const DSP_EQI8_8_B7_a = "76042"
    Public Const DSP_EQI8_8_B7_b = "76043"
    Public Const DSP_EQI8_8_B7_clip = "7A00C"
    Public Const DSP_EQI8_8_B7_g = "76044"
    ''' <summary>
    ''' The last EQI8_8 address. CSI8_7 begins at the next one, 76047.
    ''' </summary>
    Public Const DSP_EQI8_8_B7_holdcount = "76046"
    Public Const DSP_EQI8_8_B7_minusone = "76045"
    ''' <summary>
    ''' B7 ramp = 7601D + 6 × 6 = 76041.
    ''' </summary>
    Public Const DSP_EQI8_8_B7_ramp = "76041"
    ''' <summary>
    ''' 76015 + 0x32 = 76047, one channel stride above CSI8_8. The same +0x32 step holds from 8 to
    ''' 7, 7 to 6, 6 to 5, 5 to 4 and 3 to 2.
    ''' </summary>
    Public Const DSP_CSI8_7_MeanSquareDetector_inputdisable1 = "76047"
    ''' <summary>
    ''' 7A003 + 0xA = 7A00D: ten 7A values per input channel.
    ''' </summary>
    Public Const DSP_CSI8_7_MeanSquareDetector_maxrms = "7A00D"
    Public Const DSP_CSI8_7_MeanSquareDetector_tc = "76048"
    Public Const DSP_CSI8_7_Compressor_dspattack = "7604C"
    Public Const DSP_CSI8_7_Compressor_dspbypass = "7604E"
    Public Const DSP_CSI8_7_Compressor_dspratio = "7604B"
    Public Const DSP_CSI8_7_Compressor_dspreduction = "7A00F"
    Public Const DSP_CSI8_7_Compressor_dsprelease = "7604D"
    Public Const DSP_CSI8_7_Compressor_region = "7A00E"
    Public Const DSP_CSI8_7_Compressor_softknee = "7604A"
    Public Const DSP_CSI8_7_Compressor_threshold = "76049"
    ''' <summary>
    ''' 7601E + 0x32 = 76050. Each EQI8_7 address is the matching EQI8_8 address plus the channel
    ''' stride.
    ''' </summary>
    Public Const DSP_EQI8_7_B1_a = "76050"
    Public Const DSP_EQI8_7_B1_b = "76051"
    Public Const DSP_EQI8_7_B1_clip = "7A010"
    Public Const DSP_EQI8_7_B1_g = "76052"
    Public Const DSP_EQI8_7_B1_holdcount = "76054"
    Public Const DSP_EQI8_7_B1_minusone = "76053"
    ''' <summary>
    ''' CSI8_7 inputdisable1 76047 + 8 = 7604F, the same offset as in channel 8.
    ''' </summary>
    Public Const DSP_EQI8_7_B1_ramp = "7604F"
    Public Const DSP_EQI8_7_B2_a = "76056"
    Public Const DSP_EQI8_7_B2_b = "76057"
    Public Const DSP_EQI8_7_B2_clip = "7A011"
    Public Const DSP_EQI8_7_B2_g = "76058"
    Public Const DSP_EQI8_7_B2_holdcount = "7605A"
    Public Const DSP_EQI8_7_B2_minusone = "76059"
    Public Const DSP_EQI8_7_B2_ramp = "76055"
    Public Const DSP_EQI8_7_B3_a = "7605C"
    Public Const DSP_EQI8_7_B3_b = "7605D"
    Public Const DSP_EQI8_7_B3_clip = "7A012"
    Public Const DSP_EQI8_7_B3_g = "7605E"
    Public Const DSP_EQI8_7_B3_holdcount = "76060"
    Public Const DSP_EQI8_7_B3_minusone = "7605F"
    Public Const DSP_EQI8_7_B3_ramp = "7605B"
    Public Const DSP_EQI8_7_B4_a = "76062"
    Public Const DSP_EQI8_7_B4_b = "76063"
    Public Const DSP_EQI8_7_B4_clip = "7A013"
    Public Const DSP_EQI8_7_B4_g = "76064"
    Public Const DSP_EQI8_7_B4_holdcount = "76066"
    Public Const DSP_EQI8_7_B4_minusone = "76065"
    Public Const DSP_EQI8_7_B4_ramp = "76061"
    Public Const DSP_EQI8_7_B5_a = "76068"
    Public Const DSP_EQI8_7_B5_b = "76069"
    Public Const DSP_EQI8_7_B5_clip = "7A014"
    Public Const DSP_EQI8_7_B5_g = "7606A"
    Public Const DSP_EQI8_7_B5_holdcount = "7606C"
    Public Const DSP_EQI8_7_B5_minusone = "7606B"
    Public Const DSP_EQI8_7_B5_ramp = "76067"
    Public Const DSP_EQI8_7_B6_a = "7606E"
    Public Const DSP_EQI8_7_B6_b = "7606F"
    Public Const DSP_EQI8_7_B6_clip = "7A015"
    Public Const DSP_EQI8_7_B6_g = "76070"
    Public Const DSP_EQI8_7_B6_holdcount = "76072"
    Public Const DSP_EQI8_7_B6_minusone = "76071"
    Public Const DSP_EQI8_7_B6_ramp = "7606D"
    Public Const DSP_EQI8_7_B7_a = "76074"
    Public Const DSP_EQI8_7_B7_b = "76075"
    Public Const DSP_EQI8_7_B7_clip = "7A016"
    Public Const DSP_EQI8_7_B7_g = "76076"
    Public Const DSP_EQI8_7_B7_holdcount = "76078"
    Public Const DSP_EQI8_7_B7_minusone = "76077"
    Public Const DSP_EQI8_7_B7_ramp = "76073"
    ''' <summary>
    ''' 76047 + 0x32 = 76079.
    ''' </summary>
    Public Const DSP_CSI8_6_MeanSquareDetector_inputdisable1 = "76079"
    ''' <summary>
    ''' 7A00D + 0xA = 7A017.
    ''' </summary>
    Public Const DSP_CSI8_6_MeanSquareDetector_maxrms = "7A017"
    Public Const DSP_CSI8_6_MeanSquareDetector_tc = "7607A"
    Public Const DSP_CSI8_6_Compressor_dspattack = "7607E"
    Public Const DSP_CSI8_6_Compressor_dspbypass = "76080"
    Public Const DSP_CSI8_6_Compressor_dspratio = "7607D"
    Public Const DSP_CSI8_6_Compressor_dspreduction = "7A019"
    Public Const DSP_CSI8_6_Compressor_dsprelease = "7607F"
    Public Const DSP_CSI8_6_Compressor_region = "7A018"
    Public Const DSP_CSI8_6_Compressor_softknee = "7607C"
    Public Const DSP_CSI8_6_Compressor_threshold = "7607B"
    Public Const DSP_EQI8_6_B1_a = "76082"
    Public Const DSP_EQI8_6_B1_b = "76083"
    Public Const DSP_EQI8_6_B1_clip = "7A01A"
    Public Const DSP_EQI8_6_B1_g = "76084"
    Public Const DSP_EQI8_6_B1_holdcount = "76086"
    Public Const DSP_EQI8_6_B1_minusone = "76085"
    Public Const DSP_EQI8_6_B1_ramp = "76081"
    Public Const DSP_EQI8_6_B2_a = "76088"
    Public Const DSP_EQI8_6_B2_b = "76089"
    Public Const DSP_EQI8_6_B2_clip = "7A01B"
    Public Const DSP_EQI8_6_B2_g = "7608A"
    Public Const DSP_EQI8_6_B2_holdcount = "7608C"
    Public Const DSP_EQI8_6_B2_minusone = "7608B"
    Public Const DSP_EQI8_6_B2_ramp = "76087"
    Public Const DSP_EQI8_6_B3_a = "7608E"
    Public Const DSP_EQI8_6_B3_b = "7608F"
    Public Const DSP_EQI8_6_B3_clip = "7A01C"
    Public Const DSP_EQI8_6_B3_g = "76090"
    Public Const DSP_EQI8_6_B3_holdcount = "76092"
    Public Const DSP_EQI8_6_B3_minusone = "76091"
    Public Const DSP_EQI8_6_B3_ramp = "7608D"
    Public Const DSP_EQI8_6_B4_a = "76094"
    Public Const DSP_EQI8_6_B4_b = "76095"
    Public Const DSP_EQI8_6_B4_clip = "7A01D"
    Public Const DSP_EQI8_6_B4_g = "76096"
    Public Const DSP_EQI8_6_B4_holdcount = "76098"
    Public Const DSP_EQI8_6_B4_minusone = "76097"
    Public Const DSP_EQI8_6_B4_ramp = "76093"
    Public Const DSP_EQI8_6_B5_a = "7609A"
    Public Const DSP_EQI8_6_B5_b = "7609B"
    Public Const DSP_EQI8_6_B5_clip = "7A01E"
    Public Const DSP_EQI8_6_B5_g = "7609C"
    Public Const DSP_EQI8_6_B5_holdcount = "7609E"
    Public Const DSP_EQI8_6_B5_minusone = "7609D"
    Public Const DSP_EQI8_6_B5_ramp = "76099"
    Public Const DSP_EQI8_6_B6_a = "760A0"
    Public Const DSP_EQI8_6_B6_b = "760A1"
    Public Const DSP_EQI8_6_B6_clip = "7A01F"
    Public Const DSP_EQI8_6_B6_g = "760A2"
    Public Const DSP_EQI8_6_B6_holdcount = "760A4"
    Public Const DSP_EQI8_6_B6_minusone = "760A3"
    Public Const DSP_EQI8_6_B6_ramp = "7609F"
    Public Const DSP_EQI8_6_B7_a = "760A6"
    Public Const DSP_EQI8_6_B7_b = "760A7"
    Public Const DSP_EQI8_6_B7_clip = "7A020"
    Public Const DSP_EQI8_6_B7_g = "760A8"
    Public Const DSP_EQI8_6_B7_holdcount = "760AA"
    Public Const DSP_EQI8_6_B7_minusone = "760A9"
    Public Const DSP_EQI8_6_B7_ramp = "760A5"
    ''' <summary>
    ''' 76079 + 0x32 = 760AB.
    ''' </summary>
    Public Const DSP_CSI8_5_MeanSquareDetector_inputdisable1 = "760AB"
    Public Const DSP_CSI8_5_MeanSquareDetector_maxrms = "7A021"
    Public Const DSP_CSI8_5_MeanSquareDetector_tc = "760AC"
    Public Const DSP_CSI8_5_Compressor_dspattack = "760B0"
    Public Const DSP_CSI8_5_Compressor_dspbypass = "760B2"
    Public Const DSP_CSI8_5_Compressor_dspratio = "760AF"
    Public Const DSP_CSI8_5_Compressor_dspreduction = "7A023"
    Public Const DSP_CSI8_5_Compressor_dsprelease = "760B1"
    Public Const DSP_CSI8_5_Compressor_region = "7A022"
    Public Const DSP_CSI8_5_Compressor_softknee = "760AE"
    Public Const DSP_CSI8_5_Compressor_threshold = "760AD"
    Public Const DSP_EQI8_5_B1_a = "760B4"
    Public Const DSP_EQI8_5_B1_b = "760B5"
    Public Const DSP_EQI8_5_B1_clip = "7A024"
    Public Const DSP_EQI8_5_B1_g = "760B6"
    Public Const DSP_EQI8_5_B1_holdcount = "760B8"
    Public Const DSP_EQI8_5_B1_minusone = "760B7"
    Public Const DSP_EQI8_5_B1_ramp = "760B3"
    Public Const DSP_EQI8_5_B2_a = "760BA"
    Public Const DSP_EQI8_5_B2_b = "760BB"
    Public Const DSP_EQI8_5_B2_clip = "7A025"
    Public Const DSP_EQI8_5_B2_g = "760BC"
    Public Const DSP_EQI8_5_B2_holdcount = "760BE"
    Public Const DSP_EQI8_5_B2_minusone = "760BD"
    Public Const DSP_EQI8_5_B2_ramp = "760B9"
    Public Const DSP_EQI8_5_B3_a = "760C0"
    Public Const DSP_EQI8_5_B3_b = "760C1"
    Public Const DSP_EQI8_5_B3_clip = "7A026"
    Public Const DSP_EQI8_5_B3_g = "760C2"
    Public Const DSP_EQI8_5_B3_holdcount = "760C4"
    Public Const DSP_EQI8_5_B3_minusone = "760C3"
    Public Const DSP_EQI8_5_B3_ramp = "760BF"
    Public Const DSP_EQI8_5_B4_a = "760C6"
    Public Const DSP_EQI8_5_B4_b = "760C7"
    Public Const DSP_EQI8_5_B4_clip = "7A027"
    Public Const DSP_EQI8_5_B4_g = "760C8"
    Public Const DSP_EQI8_5_B4_holdcount = "760CA"
    Public Const DSP_EQI8_5_B4_minusone = "760C9"
    Public Const DSP_EQI8_5_B4_ramp = "760C5"
    Public Const DSP_EQI8_5_B5_a = "760CC"
    Public Const DSP_EQI8_5_B5_b = "760CD"
    Public Const DSP_EQI8_5_B5_clip = "7A028"
    Public Const DSP_EQI8_5_B5_g = "760CE"
    Public Const DSP_EQI8_5_B5_holdcount = "760D0"
    Public Const DSP_EQI8_5_B5_minusone = "760CF"
    Public Const DSP_EQI8_5_B5_ramp = "760CB"
    Public Const DSP_EQI8_5_B6_a = "760D2"
    Public Const DSP_EQI8_5_B6_b = "760D3"
    Public Const DSP_EQI8_5_B6_clip = "7A029"
    Public Const DSP_EQI8_5_B6_g = "760D4"
    Public Const DSP_EQI8_5_B6_holdcount = "760D6"
    Public Const DSP_EQI8_5_B6_minusone = "760D5"
    Public Const DSP_EQI8_5_B6_ramp = "760D1"
    Public Const DSP_EQI8_5_B7_a = "760D8"
    Public Const DSP_EQI8_5_B7_b = "760D9"
    Public Const DSP_EQI8_5_B7_clip = "7A02A"
    Public Const DSP_EQI8_5_B7_g = "760DA"
    Public Const DSP_EQI8_5_B7_holdcount = "760DC"
    Public Const DSP_EQI8_5_B7_minusone = "760DB"
    Public Const DSP_EQI8_5_B7_ramp = "760D7"
    ''' <summary>
    ''' 760AB + 0x32 = 760DD. This is the last input channel before the noise addresses break the
    ''' stride.
    ''' </summary>
    Public Const DSP_CSI8_4_MeanSquareDetector_inputdisable1 = "760DD"
    ''' <summary>
    ''' 7A017 + 0xA + 0xA = 7A02B, still a step of ten per channel.
    ''' </summary>
    Public Const DSP_CSI8_4_MeanSquareDetector_maxrms = "7A02B"
    Public Const DSP_CSI8_4_MeanSquareDetector_tc = "760DE"
    Public Const DSP_CSI8_4_Compressor_dspattack = "760E2"
    Public Const DSP_CSI8_4_Compressor_dspbypass = "760E4"
    Public Const DSP_CSI8_4_Compressor_dspratio = "760E1"
    Public Const DSP_CSI8_4_Compressor_dspreduction = "7A02D"
    Public Const DSP_CSI8_4_Compressor_dsprelease = "760E3"
    Public Const DSP_CSI8_4_Compressor_region = "7A02C"
    Public Const DSP_CSI8_4_Compressor_softknee = "760E0"
    Public Const DSP_CSI8_4_Compressor_threshold = "760DF"
    Public Const DSP_EQI8_4_B1_a = "760E6"
    Public Const DSP_EQI8_4_B1_b = "760E7"
    Public Const DSP_EQI8_4_B1_clip = "7A02E"
    Public Const DSP_EQI8_4_B1_g = "760E8"
    Public Const DSP_EQI8_4_B1_holdcount = "760EA"
    Public Const DSP_EQI8_4_B1_minusone = "760E9"
    Public Const DSP_EQI8_4_B1_ramp = "760E5"
    Public Const DSP_EQI8_4_B2_a = "760EC"
    Public Const DSP_EQI8_4_B2_b = "760ED"
    Public Const DSP_EQI8_4_B2_clip = "7A02F"
    Public Const DSP_EQI8_4_B2_g = "760EE"
    Public Const DSP_EQI8_4_B2_holdcount = "760F0"
    Public Const DSP_EQI8_4_B2_minusone = "760EF"
    Public Const DSP_EQI8_4_B2_ramp = "760EB"
    Public Const DSP_EQI8_4_B3_a = "760F2"
    Public Const DSP_EQI8_4_B3_b = "760F3"
    Public Const DSP_EQI8_4_B3_clip = "7A030"
    Public Const DSP_EQI8_4_B3_g = "760F4"
    Public Const DSP_EQI8_4_B3_holdcount = "760F6"
    Public Const DSP_EQI8_4_B3_minusone = "760F5"
    Public Const DSP_EQI8_4_B3_ramp = "760F1"
    Public Const DSP_EQI8_4_B4_a = "760F8"
    Public Const DSP_EQI8_4_B4_b = "760F9"
    Public Const DSP_EQI8_4_B4_clip = "7A031"
    Public Const DSP_EQI8_4_B4_g = "760FA"
    Public Const DSP_EQI8_4_B4_holdcount = "760FC"
    Public Const DSP_EQI8_4_B4_minusone = "760FB"
    Public Const DSP_EQI8_4_B4_ramp = "760F7"
    Public Const DSP_EQI8_4_B5_a = "760FE"
    Public Const DSP_EQI8_4_B5_b = "760FF"
    Public Const DSP_EQI8_4_B5_clip = "7A032"
    Public Const DSP_EQI8_4_B5_g = "76100"
    Public Const DSP_EQI8_4_B5_holdcount = "76102"
    Public Const DSP_EQI8_4_B5_minusone = "76101"
    Public Const DSP_EQI8_4_B5_ramp = "760FD"
    Public Const DSP_EQI8_4_B6_a = "76104"
    Public Const DSP_EQI8_4_B6_b = "76105"
    Public Const DSP_EQI8_4_B6_clip = "7A033"
    Public Const DSP_EQI8_4_B6_g = "76106"
    Public Const DSP_EQI8_4_B6_holdcount = "76108"
    Public Const DSP_EQI8_4_B6_minusone = "76107"
    Public Const DSP_EQI8_4_B6_ramp = "76103"
    Public Const DSP_EQI8_4_B7_a = "7610A"
    Public Const DSP_EQI8_4_B7_b = "7610B"
    Public Const DSP_EQI8_4_B7_clip = "7A034"
    Public Const DSP_EQI8_4_B7_g = "7610C"
    ''' <summary>
    ''' EQI8_4 ends at 7610E. The white-noise ramp takes the next address, 7610F.
    ''' </summary>
    Public Const DSP_EQI8_4_B7_holdcount = "7610E"
    Public Const DSP_EQI8_4_B7_minusone = "7610D"
    ''' <summary>
    ''' B7 ramp = CSI8_4 760DD + 8 + 6 × 6 = 76109.
    ''' </summary>
    Public Const DSP_EQI8_4_B7_ramp = "76109"
    ''' <summary>
    ''' The noise addresses sit between input channels 4 and 3, so CSI8_3 starts 0x36 above CSI8_4
    ''' instead of 0x32.
    ''' </summary>
    Public Const DSP_WN_gain = "76110"
    ''' <summary>
    ''' The white-noise ramp directly follows EQI8_4 band 7's holdcount at 7610E.
    ''' </summary>
    Public Const DSP_WN_ramp = "7610F"
    ''' <summary>
    ''' OID_Pink_Noise returns this gain address. The pink pair follows the white pair, so the four
    ''' noise addresses are 7610F to 76112.
    ''' </summary>
    Public Const DSP_PN_gain = "76112"
    ''' <summary>
    ''' The pink-noise ramp, one above the white-noise gain.
    ''' </summary>
    Public Const DSP_PN_ramp = "76111"
    ''' <summary>
    ''' 760DD + 0x32 + 4 noise addresses = 76113.
    ''' </summary>
    Public Const DSP_CSI8_3_MeanSquareDetector_inputdisable1 = "76113"
    ''' <summary>
    ''' The noise values have no 7A addresses, so this is still 7A02B + 0xA = 7A035. The 7A stride
    ''' of ten is unbroken here, although the 76 stride grows to 0x36.
    ''' </summary>
    Public Const DSP_CSI8_3_MeanSquareDetector_maxrms = "7A035"
    Public Const DSP_CSI8_3_MeanSquareDetector_tc = "76114"
    Public Const DSP_CSI8_3_Compressor_dspattack = "76118"
    Public Const DSP_CSI8_3_Compressor_dspbypass = "7611A"
    Public Const DSP_CSI8_3_Compressor_dspratio = "76117"
    Public Const DSP_CSI8_3_Compressor_dspreduction = "7A037"
    Public Const DSP_CSI8_3_Compressor_dsprelease = "76119"
    Public Const DSP_CSI8_3_Compressor_region = "7A036"
    Public Const DSP_CSI8_3_Compressor_softknee = "76116"
    Public Const DSP_CSI8_3_Compressor_threshold = "76115"
    Public Const DSP_EQI8_3_B1_a = "7611C"
    Public Const DSP_EQI8_3_B1_b = "7611D"
    Public Const DSP_EQI8_3_B1_clip = "7A038"
    Public Const DSP_EQI8_3_B1_g = "7611E"
    Public Const DSP_EQI8_3_B1_holdcount = "76120"
    Public Const DSP_EQI8_3_B1_minusone = "7611F"
    Public Const DSP_EQI8_3_B1_ramp = "7611B"
    Public Const DSP_EQI8_3_B2_a = "76122"
    Public Const DSP_EQI8_3_B2_b = "76123"
    Public Const DSP_EQI8_3_B2_clip = "7A039"
    Public Const DSP_EQI8_3_B2_g = "76124"
    Public Const DSP_EQI8_3_B2_holdcount = "76126"
    Public Const DSP_EQI8_3_B2_minusone = "76125"
    Public Const DSP_EQI8_3_B2_ramp = "76121"
    Public Const DSP_EQI8_3_B3_a = "76128"
    Public Const DSP_EQI8_3_B3_b = "76129"
    Public Const DSP_EQI8_3_B3_clip = "7A03A"
    Public Const DSP_EQI8_3_B3_g = "7612A"
    Public Const DSP_EQI8_3_B3_holdcount = "7612C"
    Public Const DSP_EQI8_3_B3_minusone = "7612B"
    Public Const DSP_EQI8_3_B3_ramp = "76127"
    Public Const DSP_EQI8_3_B4_a = "7612E"
    Public Const DSP_EQI8_3_B4_b = "7612F"
    Public Const DSP_EQI8_3_B4_clip = "7A03B"
    Public Const DSP_EQI8_3_B4_g = "76130"
    Public Const DSP_EQI8_3_B4_holdcount = "76132"
    Public Const DSP_EQI8_3_B4_minusone = "76131"
    Public Const DSP_EQI8_3_B4_ramp = "7612D"
    Public Const DSP_EQI8_3_B5_a = "76134"
    Public Const DSP_EQI8_3_B5_b = "76135"
    Public Const DSP_EQI8_3_B5_clip = "7A03C"
    Public Const DSP_EQI8_3_B5_g = "76136"
    Public Const DSP_EQI8_3_B5_holdcount = "76138"
    Public Const DSP_EQI8_3_B5_minusone = "76137"
    Public Const DSP_EQI8_3_B5_ramp = "76133"
    Public Const DSP_EQI8_3_B6_a = "7613A"
    Public Const DSP_EQI8_3_B6_b = "7613B"
    Public Const DSP_EQI8_3_B6_clip = "7A03D"
    Public Const DSP_EQI8_3_B6_g = "7613C"
    Public Const DSP_EQI8_3_B6_holdcount = "7613E"
    Public Const DSP_EQI8_3_B6_minusone = "7613D"
    Public Const DSP_EQI8_3_B6_ramp = "76139"
    Public Const DSP_EQI8_3_B7_a = "76140"
    Public Const DSP_EQI8_3_B7_b = "76141"
    Public Const DSP_EQI8_3_B7_clip = "7A03E"
    Public Const DSP_EQI8_3_B7_g = "76142"
    Public Const DSP_EQI8_3_B7_holdcount = "76144"
    Public Const DSP_EQI8_3_B7_minusone = "76143"
    Public Const DSP_EQI8_3_B7_ramp = "7613F"
    ''' <summary>
    ''' 76113 + 0x32 = 76145.
    ''' </summary>
    Public Const DSP_CSI8_2_MeanSquareDetector_inputdisable1 = "76145"
    ''' <summary>
    ''' 7A035 + 0xA = 7A03F.
    ''' </summary>
    Public Const DSP_CSI8_2_MeanSquareDetector_maxrms = "7A03F"
    Public Const DSP_CSI8_2_MeanSquareDetector_tc = "76146"
    Public Const DSP_CSI8_2_Compressor_dspattack = "7614A"
    Public Const DSP_CSI8_2_Compressor_dspbypass = "7614C"
    Public Const DSP_CSI8_2_Compressor_dspratio = "76149"
    Public Const DSP_CSI8_2_Compressor_dspreduction = "7A041"
    Public Const DSP_CSI8_2_Compressor_dsprelease = "7614B"
    Public Const DSP_CSI8_2_Compressor_region = "7A040"
    Public Const DSP_CSI8_2_Compressor_softknee = "76148"
    Public Const DSP_CSI8_2_Compressor_threshold = "76147"
    Public Const DSP_EQI8_2_B1_a = "7614E"
    Public Const DSP_EQI8_2_B1_b = "7614F"
    Public Const DSP_EQI8_2_B1_clip = "7A042"
    Public Const DSP_EQI8_2_B1_g = "76150"
    Public Const DSP_EQI8_2_B1_holdcount = "76152"
    Public Const DSP_EQI8_2_B1_minusone = "76151"
    Public Const DSP_EQI8_2_B1_ramp = "7614D"
    Public Const DSP_EQI8_2_B2_a = "76154"
    Public Const DSP_EQI8_2_B2_b = "76155"
    Public Const DSP_EQI8_2_B2_clip = "7A043"
    Public Const DSP_EQI8_2_B2_g = "76156"
    Public Const DSP_EQI8_2_B2_holdcount = "76158"
    Public Const DSP_EQI8_2_B2_minusone = "76157"
    Public Const DSP_EQI8_2_B2_ramp = "76153"
    Public Const DSP_EQI8_2_B3_a = "7615A"
    Public Const DSP_EQI8_2_B3_b = "7615B"
    Public Const DSP_EQI8_2_B3_clip = "7A044"
    Public Const DSP_EQI8_2_B3_g = "7615C"
    Public Const DSP_EQI8_2_B3_holdcount = "7615E"
    Public Const DSP_EQI8_2_B3_minusone = "7615D"
    Public Const DSP_EQI8_2_B3_ramp = "76159"
    Public Const DSP_EQI8_2_B4_a = "76160"
    Public Const DSP_EQI8_2_B4_b = "76161"
    Public Const DSP_EQI8_2_B4_clip = "7A045"
    Public Const DSP_EQI8_2_B4_g = "76162"
    Public Const DSP_EQI8_2_B4_holdcount = "76164"
    Public Const DSP_EQI8_2_B4_minusone = "76163"
    Public Const DSP_EQI8_2_B4_ramp = "7615F"
    Public Const DSP_EQI8_2_B5_a = "76166"
    Public Const DSP_EQI8_2_B5_b = "76167"
    Public Const DSP_EQI8_2_B5_clip = "7A046"
    Public Const DSP_EQI8_2_B5_g = "76168"
    Public Const DSP_EQI8_2_B5_holdcount = "7616A"
    Public Const DSP_EQI8_2_B5_minusone = "76169"
    Public Const DSP_EQI8_2_B5_ramp = "76165"
    Public Const DSP_EQI8_2_B6_a = "7616C"
    Public Const DSP_EQI8_2_B6_b = "7616D"
    Public Const DSP_EQI8_2_B6_clip = "7A047"
    Public Const DSP_EQI8_2_B6_g = "7616E"
    Public Const DSP_EQI8_2_B6_holdcount = "76170"
    Public Const DSP_EQI8_2_B6_minusone = "7616F"
    Public Const DSP_EQI8_2_B6_ramp = "7616B"
    Public Const DSP_EQI8_2_B7_a = "76172"
    Public Const DSP_EQI8_2_B7_b = "76173"
    Public Const DSP_EQI8_2_B7_clip = "7A048"
    Public Const DSP_EQI8_2_B7_g = "76174"
    ''' <summary>
    ''' The last EQI8_2 address. The four MTI16 settings start at the next one, 76177.
    ''' </summary>
    Public Const DSP_EQI8_2_B7_holdcount = "76176"
    Public Const DSP_EQI8_2_B7_minusone = "76175"
    Public Const DSP_EQI8_2_B7_ramp = "76171"
    ''' <summary>
    ''' For meter n, ms is 7A049 + 4(n − 1), followed by pk, mshold and pkhold. The list is sorted
    ''' by name, so ms10 comes before ms2. These four addresses sit between input channels 2 and 1,
    ''' so CSI8_1 also starts 0x36 above CSI8_2.
    ''' </summary>
    Public Const DSP_MTI16_coeffpeak = "76178"
    ''' <summary>
    ''' The lowest MTI16 address, directly after EQI8_2's last holdcount.
    ''' </summary>
    Public Const DSP_MTI16_coeffrms = "76177"
    ''' <summary>
    ''' holdcount is the third MTI16 setting, after the two coefficients.
    ''' </summary>
    Public Const DSP_MTI16_holdcount = "76179"
    ''' <summary>
    ''' infinitepeakhold is the last MTI16 setting. CSI8_1 begins at the next address, 7617B.
    ''' </summary>
    Public Const DSP_MTI16_infinitepeakhold = "7617A"
    ''' <summary>
    ''' Meter 1's ms value takes the 7A address after CSI8_2's band 7 clip, 7A048.
    ''' </summary>
    Public Const DSP_MTI16_ms1 = "7A049"
    ''' <summary>
    ''' 7A049 + 4 × 9 = 7A049 + 0x24 = 7A06D.
    ''' </summary>
    Public Const DSP_MTI16_ms10 = "7A06D"
    Public Const DSP_MTI16_ms11 = "7A071"
    Public Const DSP_MTI16_ms12 = "7A075"
    Public Const DSP_MTI16_ms13 = "7A079"
    Public Const DSP_MTI16_ms14 = "7A07D"
    Public Const DSP_MTI16_ms15 = "7A081"
    Public Const DSP_MTI16_ms16 = "7A085"
    ''' <summary>
    ''' 7A049 + 4 = 7A04D. In name order it is listed after ms16.
    ''' </summary>
    Public Const DSP_MTI16_ms2 = "7A04D"
    Public Const DSP_MTI16_ms3 = "7A051"
    Public Const DSP_MTI16_ms4 = "7A055"
    Public Const DSP_MTI16_ms5 = "7A059"
    Public Const DSP_MTI16_ms6 = "7A05D"
    Public Const DSP_MTI16_ms7 = "7A061"
    Public Const DSP_MTI16_ms8 = "7A065"
    Public Const DSP_MTI16_ms9 = "7A069"
    Public Const DSP_MTI16_mshold1 = "7A04B"
    Public Const DSP_MTI16_mshold10 = "7A06F"
    Public Const DSP_MTI16_mshold11 = "7A073"
    Public Const DSP_MTI16_mshold12 = "7A077"
    Public Const DSP_MTI16_mshold13 = "7A07B"
    Public Const DSP_MTI16_mshold14 = "7A07F"
    Public Const DSP_MTI16_mshold15 = "7A083"
    Public Const DSP_MTI16_mshold16 = "7A087"
    Public Const DSP_MTI16_mshold2 = "7A04F"
    Public Const DSP_MTI16_mshold3 = "7A053"
    Public Const DSP_MTI16_mshold4 = "7A057"
    Public Const DSP_MTI16_mshold5 = "7A05B"
    Public Const DSP_MTI16_mshold6 = "7A05F"
    Public Const DSP_MTI16_mshold7 = "7A063"
    Public Const DSP_MTI16_mshold8 = "7A067"
    Public Const DSP_MTI16_mshold9 = "7A06B"
    ''' <summary>
    ''' pk = ms + 1 for the same meter. OID_VolumenE(1) returns this address.
    ''' </summary>
    Public Const DSP_MTI16_pk1 = "7A04A"
    Public Const DSP_MTI16_pk10 = "7A06E"
    Public Const DSP_MTI16_pk11 = "7A072"
    Public Const DSP_MTI16_pk12 = "7A076"
    Public Const DSP_MTI16_pk13 = "7A07A"
    Public Const DSP_MTI16_pk14 = "7A07E"
    Public Const DSP_MTI16_pk15 = "7A082"
    Public Const DSP_MTI16_pk16 = "7A086"
    Public Const DSP_MTI16_pk2 = "7A04E"
    Public Const DSP_MTI16_pk3 = "7A052"
    Public Const DSP_MTI16_pk4 = "7A056"
    Public Const DSP_MTI16_pk5 = "7A05A"
    Public Const DSP_MTI16_pk6 = "7A05E"
    Public Const DSP_MTI16_pk7 = "7A062"
    Public Const DSP_MTI16_pk8 = "7A066"
    Public Const DSP_MTI16_pk9 = "7A06A"
    ''' <summary>
    ''' pkhold = ms + 3. The next meter's ms follows at 7A04D.
    ''' </summary>
    Public Const DSP_MTI16_pkhold1 = "7A04C"
    Public Const DSP_MTI16_pkhold10 = "7A070"
    Public Const DSP_MTI16_pkhold11 = "7A074"
    Public Const DSP_MTI16_pkhold12 = "7A078"
    Public Const DSP_MTI16_pkhold13 = "7A07C"
    Public Const DSP_MTI16_pkhold14 = "7A080"
    Public Const DSP_MTI16_pkhold15 = "7A084"
    ''' <summary>
    ''' The highest MTI16 address: 7A049 + 4 × 16 − 1 = 7A088. CSI8_1's maxrms follows at 7A089.
    ''' </summary>
    Public Const DSP_MTI16_pkhold16 = "7A088"
    Public Const DSP_MTI16_pkhold2 = "7A050"
    Public Const DSP_MTI16_pkhold3 = "7A054"
    Public Const DSP_MTI16_pkhold4 = "7A058"
    Public Const DSP_MTI16_pkhold5 = "7A05C"
    Public Const DSP_MTI16_pkhold6 = "7A060"
    Public Const DSP_MTI16_pkhold7 = "7A064"
    Public Const DSP_MTI16_pkhold8 = "7A068"
    Public Const DSP_MTI16_pkhold9 = "7A06C"
    ''' <summary>
    ''' 76145 + 0x32 + 4 MTI16 settings = 7617B.
    ''' </summary>
    Public Const DSP_CSI8_1_MeanSquareDetector_inputdisable1 = "7617B"
    ''' <summary>
    ''' 7A03F + 0xA = 7A049, plus the 64 (0x40) meter addresses = 7A089.
    ''' </summary>
    Public Const DSP_CSI8_1_MeanSquareDetector_maxrms = "7A089"
    Public Const DSP_CSI8_1_MeanSquareDetector_tc = "7617C"
    Public Const DSP_CSI8_1_Compressor_dspattack = "76180"
    Public Const DSP_CSI8_1_Compressor_dspbypass = "76182"
    Public Const DSP_CSI8_1_Compressor_dspratio = "7617F"
    Public Const DSP_CSI8_1_Compressor_dspreduction = "7A08B"
    Public Const DSP_CSI8_1_Compressor_dsprelease = "76181"
    Public Const DSP_CSI8_1_Compressor_region = "7A08A"
    Public Const DSP_CSI8_1_Compressor_softknee = "7617E"
    Public Const DSP_CSI8_1_Compressor_threshold = "7617D"
    Public Const DSP_EQI8_1_B1_a = "76184"
    Public Const DSP_EQI8_1_B1_b = "76185"
    Public Const DSP_EQI8_1_B1_clip = "7A08C"
    Public Const DSP_EQI8_1_B1_g = "76186"
    Public Const DSP_EQI8_1_B1_holdcount = "76188"
    Public Const DSP_EQI8_1_B1_minusone = "76187"
    Public Const DSP_EQI8_1_B1_ramp = "76183"
    Public Const DSP_EQI8_1_B2_a = "7618A"
    Public Const DSP_EQI8_1_B2_b = "7618B"
    Public Const DSP_EQI8_1_B2_clip = "7A08D"
    Public Const DSP_EQI8_1_B2_g = "7618C"
    Public Const DSP_EQI8_1_B2_holdcount = "7618E"
    Public Const DSP_EQI8_1_B2_minusone = "7618D"
    Public Const DSP_EQI8_1_B2_ramp = "76189"
    Public Const DSP_EQI8_1_B3_a = "76190"
    Public Const DSP_EQI8_1_B3_b = "76191"
    Public Const DSP_EQI8_1_B3_clip = "7A08E"
    Public Const DSP_EQI8_1_B3_g = "76192"
    Public Const DSP_EQI8_1_B3_holdcount = "76194"
    Public Const DSP_EQI8_1_B3_minusone = "76193"
    Public Const DSP_EQI8_1_B3_ramp = "7618F"
    Public Const DSP_EQI8_1_B4_a = "76196"
    Public Const DSP_EQI8_1_B4_b = "76197"
    Public Const DSP_EQI8_1_B4_clip = "7A08F"
    Public Const DSP_EQI8_1_B4_g = "76198"
    Public Const DSP_EQI8_1_B4_holdcount = "7619A"
    Public Const DSP_EQI8_1_B4_minusone = "76199"
    Public Const DSP_EQI8_1_B4_ramp = "76195"
    Public Const DSP_EQI8_1_B5_a = "7619C"
    Public Const DSP_EQI8_1_B5_b = "7619D"
    Public Const DSP_EQI8_1_B5_clip = "7A090"
    Public Const DSP_EQI8_1_B5_g = "7619E"
    Public Const DSP_EQI8_1_B5_holdcount = "761A0"
    Public Const DSP_EQI8_1_B5_minusone = "7619F"
    Public Const DSP_EQI8_1_B5_ramp = "7619B"
    Public Const DSP_EQI8_1_B6_a = "761A2"
    Public Const DSP_EQI8_1_B6_b = "761A3"
    Public Const DSP_EQI8_1_B6_clip = "7A091"
    Public Const DSP_EQI8_1_B6_g = "761A4"
    Public Const DSP_EQI8_1_B6_holdcount = "761A6"
    Public Const DSP_EQI8_1_B6_minusone = "761A5"
    Public Const DSP_EQI8_1_B6_ramp = "761A1"
    Public Const DSP_EQI8_1_B7_a = "761A8"
    Public Const DSP_EQI8_1_B7_b = "761A9"
    Public Const DSP_EQI8_1_B7_clip = "7A092"
    Public Const DSP_EQI8_1_B7_g = "761AA"
    ''' <summary>
    ''' The last input-channel address. The GNI8 holdcount follows at 761AD.
    ''' </summary>
    Public Const DSP_EQI8_1_B7_holdcount = "761AC"
    Public Const DSP_EQI8_1_B7_minusone = "761AB"
    Public Const DSP_EQI8_1_B7_ramp = "761A7"
    ''' <summary>
    ''' Holdcount and ramp precede g1–g8 at 761AF–761B6. Channelclip n is 7A092 + n.
    ''' </summary>
    Public Const DSP_GNI8_channelclip1 = "7A093"
    Public Const DSP_GNI8_channelclip2 = "7A094"
    Public Const DSP_GNI8_channelclip3 = "7A095"
    Public Const DSP_GNI8_channelclip4 = "7A096"
    Public Const DSP_GNI8_channelclip5 = "7A097"
    Public Const DSP_GNI8_channelclip6 = "7A098"
    Public Const DSP_GNI8_channelclip7 = "7A099"
    Public Const DSP_GNI8_channelclip8 = "7A09A"
    ''' <summary>
    ''' GNI8 gain n is 761AE + n. Unlike the CSI8 and EQI8 blocks, these gains ascend with the
    ''' channel number.
    ''' </summary>
    Public Const DSP_GNI8_g1 = "761AF"
    Public Const DSP_GNI8_g2 = "761B0"
    Public Const DSP_GNI8_g3 = "761B1"
    Public Const DSP_GNI8_g4 = "761B2"
    Public Const DSP_GNI8_g5 = "761B3"
    Public Const DSP_GNI8_g6 = "761B4"
    Public Const DSP_GNI8_g7 = "761B5"
    Public Const DSP_GNI8_g8 = "761B6"
    ''' <summary>
    ''' holdcount comes before ramp in GNI8, the reverse of the NetRX and DAI groups.
    ''' </summary>
    Public Const DSP_GNI8_holdcount = "761AD"
    ''' <summary>
    ''' The GNI8 ramp lies between holdcount 761AD and g1 761AF.
    ''' </summary>
    Public Const DSP_GNI8_ramp = "761AE"
    ''' <summary>
    ''' Each MXI16O4 block is holdcount, ramp, then input n send at ramp + n for n = 1–16. Blocks
    ''' run from mixer 4 down to 1 with a stride of 0x12.
    ''' </summary>
    Public Const DSP_MXI16O4_4_holdcount = "761B7"
    ''' <summary>
    ''' Input 10 = ramp 761B8 + 10 = 761B8 + 0xA = 761C2. The decimal input number becomes a hex
    ''' offset.
    ''' </summary>
    Public Const DSP_MXI16O4_4_input10output1send = "761C2"
    Public Const DSP_MXI16O4_4_input11output1send = "761C3"
    Public Const DSP_MXI16O4_4_input12output1send = "761C4"
    Public Const DSP_MXI16O4_4_input13output1send = "761C5"
    Public Const DSP_MXI16O4_4_input14output1send = "761C6"
    Public Const DSP_MXI16O4_4_input15output1send = "761C7"
    Public Const DSP_MXI16O4_4_input16output1send = "761C8"
    ''' <summary>
    ''' Input 1 = ramp + 1. OID_Mixer_Gain(4, 1) returns it.
    ''' </summary>
    Public Const DSP_MXI16O4_4_input1output1send = "761B9"
    Public Const DSP_MXI16O4_4_input2output1send = "761BA"
    Public Const DSP_MXI16O4_4_input3output1send = "761BB"
    Public Const DSP_MXI16O4_4_input4output1send = "761BC"
    Public Const DSP_MXI16O4_4_input5output1send = "761BD"
    Public Const DSP_MXI16O4_4_input6output1send = "761BE"
    Public Const DSP_MXI16O4_4_input7output1send = "761BF"
    Public Const DSP_MXI16O4_4_input8output1send = "761C0"
    Public Const DSP_MXI16O4_4_input9output1send = "761C1"
    ''' <summary>
    ''' Mixer 4 has the lowest clip address. The four mixer clips run from 7A09B (mixer 4) to 7A09E
    ''' (mixer 1), after GNI8 channelclip8 at 7A09A.
    ''' </summary>
    Public Const DSP_MXI16O4_4_outputclip1 = "7A09B"
    ''' <summary>
    ''' The mixer 4 ramp is one above its holdcount. The input sends are counted from this address.
    ''' </summary>
    Public Const DSP_MXI16O4_4_ramp = "761B8"
    ''' <summary>
    ''' 761B7 + 0x12 = 761C9: 2 addresses plus 16 sends per mixer.
    ''' </summary>
    Public Const DSP_MXI16O4_3_holdcount = "761C9"
    Public Const DSP_MXI16O4_3_input10output1send = "761D4"
    Public Const DSP_MXI16O4_3_input11output1send = "761D5"
    Public Const DSP_MXI16O4_3_input12output1send = "761D6"
    Public Const DSP_MXI16O4_3_input13output1send = "761D7"
    Public Const DSP_MXI16O4_3_input14output1send = "761D8"
    Public Const DSP_MXI16O4_3_input15output1send = "761D9"
    Public Const DSP_MXI16O4_3_input16output1send = "761DA"
    Public Const DSP_MXI16O4_3_input1output1send = "761CB"
    Public Const DSP_MXI16O4_3_input2output1send = "761CC"
    Public Const DSP_MXI16O4_3_input3output1send = "761CD"
    Public Const DSP_MXI16O4_3_input4output1send = "761CE"
    Public Const DSP_MXI16O4_3_input5output1send = "761CF"
    Public Const DSP_MXI16O4_3_input6output1send = "761D0"
    Public Const DSP_MXI16O4_3_input7output1send = "761D1"
    Public Const DSP_MXI16O4_3_input8output1send = "761D2"
    Public Const DSP_MXI16O4_3_input9output1send = "761D3"
    Public Const DSP_MXI16O4_3_outputclip1 = "7A09C"
    Public Const DSP_MXI16O4_3_ramp = "761CA"
    Public Const DSP_MXI16O4_2_holdcount = "761DB"
    Public Const DSP_MXI16O4_2_input10output1send = "761E6"
    Public Const DSP_MXI16O4_2_input11output1send = "761E7"
    Public Const DSP_MXI16O4_2_input12output1send = "761E8"
    Public Const DSP_MXI16O4_2_input13output1send = "761E9"
    Public Const DSP_MXI16O4_2_input14output1send = "761EA"
    Public Const DSP_MXI16O4_2_input15output1send = "761EB"
    Public Const DSP_MXI16O4_2_input16output1send = "761EC"
    Public Const DSP_MXI16O4_2_input1output1send = "761DD"
    Public Const DSP_MXI16O4_2_input2output1send = "761DE"
    Public Const DSP_MXI16O4_2_input3output1send = "761DF"
    Public Const DSP_MXI16O4_2_input4output1send = "761E0"
    Public Const DSP_MXI16O4_2_input5output1send = "761E1"
    Public Const DSP_MXI16O4_2_input6output1send = "761E2"
    Public Const DSP_MXI16O4_2_input7output1send = "761E3"
    Public Const DSP_MXI16O4_2_input8output1send = "761E4"
    Public Const DSP_MXI16O4_2_input9output1send = "761E5"
    Public Const DSP_MXI16O4_2_outputclip1 = "7A09D"
    Public Const DSP_MXI16O4_2_ramp = "761DC"
    ''' <summary>
    ''' 761B7 + 3 × 0x12 = 761ED.
    ''' </summary>
    Public Const DSP_MXI16O4_1_holdcount = "761ED"
    Public Const DSP_MXI16O4_1_input10output1send = "761F8"
    Public Const DSP_MXI16O4_1_input11output1send = "761F9"
    Public Const DSP_MXI16O4_1_input12output1send = "761FA"
    Public Const DSP_MXI16O4_1_input13output1send = "761FB"
    Public Const DSP_MXI16O4_1_input14output1send = "761FC"
    Public Const DSP_MXI16O4_1_input15output1send = "761FD"
    ''' <summary>
    ''' The highest mixer address. The router ramp follows at 761FF.
    ''' </summary>
    Public Const DSP_MXI16O4_1_input16output1send = "761FE"
    Public Const DSP_MXI16O4_1_input1output1send = "761EF"
    Public Const DSP_MXI16O4_1_input2output1send = "761F0"
    Public Const DSP_MXI16O4_1_input3output1send = "761F1"
    Public Const DSP_MXI16O4_1_input4output1send = "761F2"
    Public Const DSP_MXI16O4_1_input5output1send = "761F3"
    Public Const DSP_MXI16O4_1_input6output1send = "761F4"
    Public Const DSP_MXI16O4_1_input7output1send = "761F5"
    Public Const DSP_MXI16O4_1_input8output1send = "761F6"
    Public Const DSP_MXI16O4_1_input9output1send = "761F7"
    ''' <summary>
    ''' The last mixer clip. The output EQ clips start at the next 7A address, 7A09F.
    ''' </summary>
    Public Const DSP_MXI16O4_1_outputclip1 = "7A09E"
    Public Const DSP_MXI16O4_1_ramp = "761EE"
    ''' <summary>
    ''' Outputselect n is 761FF + n, one above ramp for n = 1. Names are sorted as text, so 10–16
    ''' come before 2.
    ''' </summary>
    Public Const DSP_RTI22O16_outputselect1 = "76200"
    ''' <summary>
    ''' 761FF + 10 = 761FF + 0xA = 76209.
    ''' </summary>
    Public Const DSP_RTI22O16_outputselect10 = "76209"
    Public Const DSP_RTI22O16_outputselect11 = "7620A"
    Public Const DSP_RTI22O16_outputselect12 = "7620B"
    Public Const DSP_RTI22O16_outputselect13 = "7620C"
    Public Const DSP_RTI22O16_outputselect14 = "7620D"
    Public Const DSP_RTI22O16_outputselect15 = "7620E"
    Public Const DSP_RTI22O16_outputselect16 = "7620F"
    Public Const DSP_RTI22O16_outputselect2 = "76201"
    Public Const DSP_RTI22O16_outputselect3 = "76202"
    Public Const DSP_RTI22O16_outputselect4 = "76203"
    Public Const DSP_RTI22O16_outputselect5 = "76204"
    Public Const DSP_RTI22O16_outputselect6 = "76205"
    Public Const DSP_RTI22O16_outputselect7 = "76206"
    Public Const DSP_RTI22O16_outputselect8 = "76207"
    Public Const DSP_RTI22O16_outputselect9 = "76208"
    ''' <summary>
    ''' The router ramp follows the last mixer send at 761FE.
    ''' </summary>
    Public Const DSP_RTI22O16_ramp = "761FF"
    ''' <summary>
    ''' Output EQ bands keep the six-address layout with no compressor between channels, so EQO8_7
    ''' starts 0x2A, seven bands of six, above EQO8_8.
    ''' </summary>
    Public Const DSP_EQO8_8_B1_a = "76211"
    Public Const DSP_EQO8_8_B1_b = "76212"
    ''' <summary>
    ''' There is no compressor between output EQ channels, so only seven 7A clips per output
    ''' channel: 7A09F to 7A0A5 for channel 8.
    ''' </summary>
    Public Const DSP_EQO8_8_B1_clip = "7A09F"
    Public Const DSP_EQO8_8_B1_g = "76213"
    Public Const DSP_EQO8_8_B1_holdcount = "76215"
    Public Const DSP_EQO8_8_B1_minusone = "76214"
    ''' <summary>
    ''' The first output EQ address.
    ''' </summary>
    Public Const DSP_EQO8_8_B1_ramp = "76210"
    Public Const DSP_EQO8_8_B2_a = "76217"
    Public Const DSP_EQO8_8_B2_b = "76218"
    Public Const DSP_EQO8_8_B2_clip = "7A0A0"
    Public Const DSP_EQO8_8_B2_g = "76219"
    Public Const DSP_EQO8_8_B2_holdcount = "7621B"
    Public Const DSP_EQO8_8_B2_minusone = "7621A"
    Public Const DSP_EQO8_8_B2_ramp = "76216"
    Public Const DSP_EQO8_8_B3_a = "7621D"
    Public Const DSP_EQO8_8_B3_b = "7621E"
    Public Const DSP_EQO8_8_B3_clip = "7A0A1"
    Public Const DSP_EQO8_8_B3_g = "7621F"
    Public Const DSP_EQO8_8_B3_holdcount = "76221"
    Public Const DSP_EQO8_8_B3_minusone = "76220"
    Public Const DSP_EQO8_8_B3_ramp = "7621C"
    Public Const DSP_EQO8_8_B4_a = "76223"
    Public Const DSP_EQO8_8_B4_b = "76224"
    Public Const DSP_EQO8_8_B4_clip = "7A0A2"
    Public Const DSP_EQO8_8_B4_g = "76225"
    Public Const DSP_EQO8_8_B4_holdcount = "76227"
    Public Const DSP_EQO8_8_B4_minusone = "76226"
    Public Const DSP_EQO8_8_B4_ramp = "76222"
    Public Const DSP_EQO8_8_B5_a = "76229"
    Public Const DSP_EQO8_8_B5_b = "7622A"
    Public Const DSP_EQO8_8_B5_clip = "7A0A3"
    Public Const DSP_EQO8_8_B5_g = "7622B"
    Public Const DSP_EQO8_8_B5_holdcount = "7622D"
    Public Const DSP_EQO8_8_B5_minusone = "7622C"
    Public Const DSP_EQO8_8_B5_ramp = "76228"
    Public Const DSP_EQO8_8_B6_a = "7622F"
    Public Const DSP_EQO8_8_B6_b = "76230"
    Public Const DSP_EQO8_8_B6_clip = "7A0A4"
    Public Const DSP_EQO8_8_B6_g = "76231"
    Public Const DSP_EQO8_8_B6_holdcount = "76233"
    Public Const DSP_EQO8_8_B6_minusone = "76232"
    Public Const DSP_EQO8_8_B6_ramp = "7622E"
    Public Const DSP_EQO8_8_B7_a = "76235"
    Public Const DSP_EQO8_8_B7_b = "76236"
    Public Const DSP_EQO8_8_B7_clip = "7A0A5"
    Public Const DSP_EQO8_8_B7_g = "76237"
    Public Const DSP_EQO8_8_B7_holdcount = "76239"
    Public Const DSP_EQO8_8_B7_minusone = "76238"
    Public Const DSP_EQO8_8_B7_ramp = "76234"
    ''' <summary>
    ''' 76211 + 0x2A = 7623B.
    ''' </summary>
    Public Const DSP_EQO8_7_B1_a = "7623B"
    Public Const DSP_EQO8_7_B1_b = "7623C"
    ''' <summary>
    ''' 7A09F + 7 = 7A0A6, the 7A stride for output EQ.
    ''' </summary>
    Public Const DSP_EQO8_7_B1_clip = "7A0A6"
    Public Const DSP_EQO8_7_B1_g = "7623D"
    Public Const DSP_EQO8_7_B1_holdcount = "7623F"
    Public Const DSP_EQO8_7_B1_minusone = "7623E"
    Public Const DSP_EQO8_7_B1_ramp = "7623A"
    Public Const DSP_EQO8_7_B2_a = "76241"
    Public Const DSP_EQO8_7_B2_b = "76242"
    Public Const DSP_EQO8_7_B2_clip = "7A0A7"
    Public Const DSP_EQO8_7_B2_g = "76243"
    Public Const DSP_EQO8_7_B2_holdcount = "76245"
    Public Const DSP_EQO8_7_B2_minusone = "76244"
    Public Const DSP_EQO8_7_B2_ramp = "76240"
    Public Const DSP_EQO8_7_B3_a = "76247"
    Public Const DSP_EQO8_7_B3_b = "76248"
    Public Const DSP_EQO8_7_B3_clip = "7A0A8"
    Public Const DSP_EQO8_7_B3_g = "76249"
    Public Const DSP_EQO8_7_B3_holdcount = "7624B"
    Public Const DSP_EQO8_7_B3_minusone = "7624A"
    Public Const DSP_EQO8_7_B3_ramp = "76246"
    Public Const DSP_EQO8_7_B4_a = "7624D"
    Public Const DSP_EQO8_7_B4_b = "7624E"
    Public Const DSP_EQO8_7_B4_clip = "7A0A9"
    Public Const DSP_EQO8_7_B4_g = "7624F"
    Public Const DSP_EQO8_7_B4_holdcount = "76251"
    Public Const DSP_EQO8_7_B4_minusone = "76250"
    Public Const DSP_EQO8_7_B4_ramp = "7624C"
    Public Const DSP_EQO8_7_B5_a = "76253"
    Public Const DSP_EQO8_7_B5_b = "76254"
    Public Const DSP_EQO8_7_B5_clip = "7A0AA"
    Public Const DSP_EQO8_7_B5_g = "76255"
    Public Const DSP_EQO8_7_B5_holdcount = "76257"
    Public Const DSP_EQO8_7_B5_minusone = "76256"
    Public Const DSP_EQO8_7_B5_ramp = "76252"
    Public Const DSP_EQO8_7_B6_a = "76259"
    Public Const DSP_EQO8_7_B6_b = "7625A"
    Public Const DSP_EQO8_7_B6_clip = "7A0AB"
    Public Const DSP_EQO8_7_B6_g = "7625B"
    Public Const DSP_EQO8_7_B6_holdcount = "7625D"
    Public Const DSP_EQO8_7_B6_minusone = "7625C"
    Public Const DSP_EQO8_7_B6_ramp = "76258"
    Public Const DSP_EQO8_7_B7_a = "7625F"
    Public Const DSP_EQO8_7_B7_b = "76260"
    Public Const DSP_EQO8_7_B7_clip = "7A0AC"
    Public Const DSP_EQO8_7_B7_g = "76261"
    Public Const DSP_EQO8_7_B7_holdcount = "76263"
    Public Const DSP_EQO8_7_B7_minusone = "76262"
    Public Const DSP_EQO8_7_B7_ramp = "7625E"
    Public Const DSP_EQO8_6_B1_a = "76265"
    Public Const DSP_EQO8_6_B1_b = "76266"
    Public Const DSP_EQO8_6_B1_clip = "7A0AD"
    Public Const DSP_EQO8_6_B1_g = "76267"
    Public Const DSP_EQO8_6_B1_holdcount = "76269"
    Public Const DSP_EQO8_6_B1_minusone = "76268"
    Public Const DSP_EQO8_6_B1_ramp = "76264"
    Public Const DSP_EQO8_6_B2_a = "7626B"
    Public Const DSP_EQO8_6_B2_b = "7626C"
    Public Const DSP_EQO8_6_B2_clip = "7A0AE"
    Public Const DSP_EQO8_6_B2_g = "7626D"
    Public Const DSP_EQO8_6_B2_holdcount = "7626F"
    Public Const DSP_EQO8_6_B2_minusone = "7626E"
    Public Const DSP_EQO8_6_B2_ramp = "7626A"
    Public Const DSP_EQO8_6_B3_a = "76271"
    Public Const DSP_EQO8_6_B3_b = "76272"
    Public Const DSP_EQO8_6_B3_clip = "7A0AF"
    Public Const DSP_EQO8_6_B3_g = "76273"
    Public Const DSP_EQO8_6_B3_holdcount = "76275"
    Public Const DSP_EQO8_6_B3_minusone = "76274"
    Public Const DSP_EQO8_6_B3_ramp = "76270"
    Public Const DSP_EQO8_6_B4_a = "76277"
    Public Const DSP_EQO8_6_B4_b = "76278"
    Public Const DSP_EQO8_6_B4_clip = "7A0B0"
    Public Const DSP_EQO8_6_B4_g = "76279"
    Public Const DSP_EQO8_6_B4_holdcount = "7627B"
    Public Const DSP_EQO8_6_B4_minusone = "7627A"
    Public Const DSP_EQO8_6_B4_ramp = "76276"
    Public Const DSP_EQO8_6_B5_a = "7627D"
    Public Const DSP_EQO8_6_B5_b = "7627E"
    Public Const DSP_EQO8_6_B5_clip = "7A0B1"
    Public Const DSP_EQO8_6_B5_g = "7627F"
    Public Const DSP_EQO8_6_B5_holdcount = "76281"
    Public Const DSP_EQO8_6_B5_minusone = "76280"
    Public Const DSP_EQO8_6_B5_ramp = "7627C"
    Public Const DSP_EQO8_6_B6_a = "76283"
    Public Const DSP_EQO8_6_B6_b = "76284"
    Public Const DSP_EQO8_6_B6_clip = "7A0B2"
    Public Const DSP_EQO8_6_B6_g = "76285"
    Public Const DSP_EQO8_6_B6_holdcount = "76287"
    Public Const DSP_EQO8_6_B6_minusone = "76286"
    Public Const DSP_EQO8_6_B6_ramp = "76282"
    Public Const DSP_EQO8_6_B7_a = "76289"
    Public Const DSP_EQO8_6_B7_b = "7628A"
    Public Const DSP_EQO8_6_B7_clip = "7A0B3"
    Public Const DSP_EQO8_6_B7_g = "7628B"
    Public Const DSP_EQO8_6_B7_holdcount = "7628D"
    Public Const DSP_EQO8_6_B7_minusone = "7628C"
    Public Const DSP_EQO8_6_B7_ramp = "76288"
    Public Const DSP_EQO8_5_B1_a = "7628F"
    Public Const DSP_EQO8_5_B1_b = "76290"
    Public Const DSP_EQO8_5_B1_clip = "7A0B4"
    Public Const DSP_EQO8_5_B1_g = "76291"
    Public Const DSP_EQO8_5_B1_holdcount = "76293"
    Public Const DSP_EQO8_5_B1_minusone = "76292"
    Public Const DSP_EQO8_5_B1_ramp = "7628E"
    Public Const DSP_EQO8_5_B2_a = "76295"
    Public Const DSP_EQO8_5_B2_b = "76296"
    Public Const DSP_EQO8_5_B2_clip = "7A0B5"
    Public Const DSP_EQO8_5_B2_g = "76297"
    Public Const DSP_EQO8_5_B2_holdcount = "76299"
    Public Const DSP_EQO8_5_B2_minusone = "76298"
    Public Const DSP_EQO8_5_B2_ramp = "76294"
    Public Const DSP_EQO8_5_B3_a = "7629B"
    Public Const DSP_EQO8_5_B3_b = "7629C"
    Public Const DSP_EQO8_5_B3_clip = "7A0B6"
    Public Const DSP_EQO8_5_B3_g = "7629D"
    Public Const DSP_EQO8_5_B3_holdcount = "7629F"
    Public Const DSP_EQO8_5_B3_minusone = "7629E"
    Public Const DSP_EQO8_5_B3_ramp = "7629A"
    Public Const DSP_EQO8_5_B4_a = "762A1"
    Public Const DSP_EQO8_5_B4_b = "762A2"
    Public Const DSP_EQO8_5_B4_clip = "7A0B7"
    Public Const DSP_EQO8_5_B4_g = "762A3"
    Public Const DSP_EQO8_5_B4_holdcount = "762A5"
    Public Const DSP_EQO8_5_B4_minusone = "762A4"
    Public Const DSP_EQO8_5_B4_ramp = "762A0"
    Public Const DSP_EQO8_5_B5_a = "762A7"
    Public Const DSP_EQO8_5_B5_b = "762A8"
    Public Const DSP_EQO8_5_B5_clip = "7A0B8"
    Public Const DSP_EQO8_5_B5_g = "762A9"
    Public Const DSP_EQO8_5_B5_holdcount = "762AB"
    Public Const DSP_EQO8_5_B5_minusone = "762AA"
    Public Const DSP_EQO8_5_B5_ramp = "762A6"
    Public Const DSP_EQO8_5_B6_a = "762AD"
    Public Const DSP_EQO8_5_B6_b = "762AE"
    Public Const DSP_EQO8_5_B6_clip = "7A0B9"
    Public Const DSP_EQO8_5_B6_g = "762AF"
    Public Const DSP_EQO8_5_B6_holdcount = "762B1"
    Public Const DSP_EQO8_5_B6_minusone = "762B0"
    Public Const DSP_EQO8_5_B6_ramp = "762AC"
    Public Const DSP_EQO8_5_B7_a = "762B3"
    Public Const DSP_EQO8_5_B7_b = "762B4"
    Public Const DSP_EQO8_5_B7_clip = "7A0BA"
    Public Const DSP_EQO8_5_B7_g = "762B5"
    Public Const DSP_EQO8_5_B7_holdcount = "762B7"
    Public Const DSP_EQO8_5_B7_minusone = "762B6"
    Public Const DSP_EQO8_5_B7_ramp = "762B2"
    Public Const DSP_EQO8_4_B1_a = "762B9"
    Public Const DSP_EQO8_4_B1_b = "762BA"
    Public Const DSP_EQO8_4_B1_clip = "7A0BB"
    Public Const DSP_EQO8_4_B1_g = "762BB"
    Public Const DSP_EQO8_4_B1_holdcount = "762BD"
    Public Const DSP_EQO8_4_B1_minusone = "762BC"
    Public Const DSP_EQO8_4_B1_ramp = "762B8"
    Public Const DSP_EQO8_4_B2_a = "762BF"
    Public Const DSP_EQO8_4_B2_b = "762C0"
    Public Const DSP_EQO8_4_B2_clip = "7A0BC"
    Public Const DSP_EQO8_4_B2_g = "762C1"
    Public Const DSP_EQO8_4_B2_holdcount = "762C3"
    Public Const DSP_EQO8_4_B2_minusone = "762C2"
    Public Const DSP_EQO8_4_B2_ramp = "762BE"
    Public Const DSP_EQO8_4_B3_a = "762C5"
    Public Const DSP_EQO8_4_B3_b = "762C6"
    Public Const DSP_EQO8_4_B3_clip = "7A0BD"
    Public Const DSP_EQO8_4_B3_g = "762C7"
    Public Const DSP_EQO8_4_B3_holdcount = "762C9"
    Public Const DSP_EQO8_4_B3_minusone = "762C8"
    Public Const DSP_EQO8_4_B3_ramp = "762C4"
    Public Const DSP_EQO8_4_B4_a = "762CB"
    Public Const DSP_EQO8_4_B4_b = "762CC"
    Public Const DSP_EQO8_4_B4_clip = "7A0BE"
    Public Const DSP_EQO8_4_B4_g = "762CD"
    Public Const DSP_EQO8_4_B4_holdcount = "762CF"
    Public Const DSP_EQO8_4_B4_minusone = "762CE"
    Public Const DSP_EQO8_4_B4_ramp = "762CA"
    Public Const DSP_EQO8_4_B5_a = "762D1"
    Public Const DSP_EQO8_4_B5_b = "762D2"
    Public Const DSP_EQO8_4_B5_clip = "7A0BF"
    Public Const DSP_EQO8_4_B5_g = "762D3"
    Public Const DSP_EQO8_4_B5_holdcount = "762D5"
    Public Const DSP_EQO8_4_B5_minusone = "762D4"
    Public Const DSP_EQO8_4_B5_ramp = "762D0"
    Public Const DSP_EQO8_4_B6_a = "762D7"
    Public Const DSP_EQO8_4_B6_b = "762D8"
    Public Const DSP_EQO8_4_B6_clip = "7A0C0"
    Public Const DSP_EQO8_4_B6_g = "762D9"
    Public Const DSP_EQO8_4_B6_holdcount = "762DB"
    Public Const DSP_EQO8_4_B6_minusone = "762DA"
    Public Const DSP_EQO8_4_B6_ramp = "762D6"
    Public Const DSP_EQO8_4_B7_a = "762DD"
    Public Const DSP_EQO8_4_B7_b = "762DE"
    Public Const DSP_EQO8_4_B7_clip = "7A0C1"
    Public Const DSP_EQO8_4_B7_g = "762DF"
    Public Const DSP_EQO8_4_B7_holdcount = "762E1"
    Public Const DSP_EQO8_4_B7_minusone = "762E0"
    Public Const DSP_EQO8_4_B7_ramp = "762DC"
    Public Const DSP_EQO8_3_B1_a = "762E3"
    Public Const DSP_EQO8_3_B1_b = "762E4"
    Public Const DSP_EQO8_3_B1_clip = "7A0C2"
    Public Const DSP_EQO8_3_B1_g = "762E5"
    Public Const DSP_EQO8_3_B1_holdcount = "762E7"
    Public Const DSP_EQO8_3_B1_minusone = "762E6"
    Public Const DSP_EQO8_3_B1_ramp = "762E2"
    Public Const DSP_EQO8_3_B2_a = "762E9"
    Public Const DSP_EQO8_3_B2_b = "762EA"
    Public Const DSP_EQO8_3_B2_clip = "7A0C3"
    Public Const DSP_EQO8_3_B2_g = "762EB"
    Public Const DSP_EQO8_3_B2_holdcount = "762ED"
    Public Const DSP_EQO8_3_B2_minusone = "762EC"
    Public Const DSP_EQO8_3_B2_ramp = "762E8"
    Public Const DSP_EQO8_3_B3_a = "762EF"
    Public Const DSP_EQO8_3_B3_b = "762F0"
    Public Const DSP_EQO8_3_B3_clip = "7A0C4"
    Public Const DSP_EQO8_3_B3_g = "762F1"
    Public Const DSP_EQO8_3_B3_holdcount = "762F3"
    Public Const DSP_EQO8_3_B3_minusone = "762F2"
    Public Const DSP_EQO8_3_B3_ramp = "762EE"
    Public Const DSP_EQO8_3_B4_a = "762F5"
    Public Const DSP_EQO8_3_B4_b = "762F6"
    Public Const DSP_EQO8_3_B4_clip = "7A0C5"
    Public Const DSP_EQO8_3_B4_g = "762F7"
    Public Const DSP_EQO8_3_B4_holdcount = "762F9"
    Public Const DSP_EQO8_3_B4_minusone = "762F8"
    Public Const DSP_EQO8_3_B4_ramp = "762F4"
    Public Const DSP_EQO8_3_B5_a = "762FB"
    Public Const DSP_EQO8_3_B5_b = "762FC"
    Public Const DSP_EQO8_3_B5_clip = "7A0C6"
    Public Const DSP_EQO8_3_B5_g = "762FD"
    Public Const DSP_EQO8_3_B5_holdcount = "762FF"
    Public Const DSP_EQO8_3_B5_minusone = "762FE"
    Public Const DSP_EQO8_3_B5_ramp = "762FA"
    Public Const DSP_EQO8_3_B6_a = "76301"
    Public Const DSP_EQO8_3_B6_b = "76302"
    Public Const DSP_EQO8_3_B6_clip = "7A0C7"
    Public Const DSP_EQO8_3_B6_g = "76303"
    Public Const DSP_EQO8_3_B6_holdcount = "76305"
    Public Const DSP_EQO8_3_B6_minusone = "76304"
    Public Const DSP_EQO8_3_B6_ramp = "76300"
    Public Const DSP_EQO8_3_B7_a = "76307"
    Public Const DSP_EQO8_3_B7_b = "76308"
    Public Const DSP_EQO8_3_B7_clip = "7A0C8"
    Public Const DSP_EQO8_3_B7_g = "76309"
    Public Const DSP_EQO8_3_B7_holdcount = "7630B"
    Public Const DSP_EQO8_3_B7_minusone = "7630A"
    Public Const DSP_EQO8_3_B7_ramp = "76306"
    Public Const DSP_EQO8_2_B1_a = "7630D"
    Public Const DSP_EQO8_2_B1_b = "7630E"
    Public Const DSP_EQO8_2_B1_clip = "7A0C9"
    Public Const DSP_EQO8_2_B1_g = "7630F"
    Public Const DSP_EQO8_2_B1_holdcount = "76311"
    Public Const DSP_EQO8_2_B1_minusone = "76310"
    Public Const DSP_EQO8_2_B1_ramp = "7630C"
    Public Const DSP_EQO8_2_B2_a = "76313"
    Public Const DSP_EQO8_2_B2_b = "76314"
    Public Const DSP_EQO8_2_B2_clip = "7A0CA"
    Public Const DSP_EQO8_2_B2_g = "76315"
    Public Const DSP_EQO8_2_B2_holdcount = "76317"
    Public Const DSP_EQO8_2_B2_minusone = "76316"
    Public Const DSP_EQO8_2_B2_ramp = "76312"
    Public Const DSP_EQO8_2_B3_a = "76319"
    Public Const DSP_EQO8_2_B3_b = "7631A"
    Public Const DSP_EQO8_2_B3_clip = "7A0CB"
    Public Const DSP_EQO8_2_B3_g = "7631B"
    Public Const DSP_EQO8_2_B3_holdcount = "7631D"
    Public Const DSP_EQO8_2_B3_minusone = "7631C"
    Public Const DSP_EQO8_2_B3_ramp = "76318"
    Public Const DSP_EQO8_2_B4_a = "7631F"
    Public Const DSP_EQO8_2_B4_b = "76320"
    Public Const DSP_EQO8_2_B4_clip = "7A0CC"
    Public Const DSP_EQO8_2_B4_g = "76321"
    Public Const DSP_EQO8_2_B4_holdcount = "76323"
    Public Const DSP_EQO8_2_B4_minusone = "76322"
    Public Const DSP_EQO8_2_B4_ramp = "7631E"
    Public Const DSP_EQO8_2_B5_a = "76325"
    Public Const DSP_EQO8_2_B5_b = "76326"
    Public Const DSP_EQO8_2_B5_clip = "7A0CD"
    Public Const DSP_EQO8_2_B5_g = "76327"
    Public Const DSP_EQO8_2_B5_holdcount = "76329"
    Public Const DSP_EQO8_2_B5_minusone = "76328"
    Public Const DSP_EQO8_2_B5_ramp = "76324"
    Public Const DSP_EQO8_2_B6_a = "7632B"
    Public Const DSP_EQO8_2_B6_b = "7632C"
    Public Const DSP_EQO8_2_B6_clip = "7A0CE"
    Public Const DSP_EQO8_2_B6_g = "7632D"
    Public Const DSP_EQO8_2_B6_holdcount = "7632F"
    Public Const DSP_EQO8_2_B6_minusone = "7632E"
    Public Const DSP_EQO8_2_B6_ramp = "7632A"
    Public Const DSP_EQO8_2_B7_a = "76331"
    Public Const DSP_EQO8_2_B7_b = "76332"
    Public Const DSP_EQO8_2_B7_clip = "7A0CF"
    Public Const DSP_EQO8_2_B7_g = "76333"
    Public Const DSP_EQO8_2_B7_holdcount = "76335"
    Public Const DSP_EQO8_2_B7_minusone = "76334"
    Public Const DSP_EQO8_2_B7_ramp = "76330"
    ''' <summary>
    ''' 76211 + 7 × 0x2A = 76211 + 0x126 = 76337.
    ''' </summary>
    Public Const DSP_EQO8_1_B1_a = "76337"
    Public Const DSP_EQO8_1_B1_b = "76338"
    Public Const DSP_EQO8_1_B1_clip = "7A0D0"
    Public Const DSP_EQO8_1_B1_g = "76339"
    Public Const DSP_EQO8_1_B1_holdcount = "7633B"
    Public Const DSP_EQO8_1_B1_minusone = "7633A"
    Public Const DSP_EQO8_1_B1_ramp = "76336"
    Public Const DSP_EQO8_1_B2_a = "7633D"
    Public Const DSP_EQO8_1_B2_b = "7633E"
    Public Const DSP_EQO8_1_B2_clip = "7A0D1"
    Public Const DSP_EQO8_1_B2_g = "7633F"
    Public Const DSP_EQO8_1_B2_holdcount = "76341"
    Public Const DSP_EQO8_1_B2_minusone = "76340"
    Public Const DSP_EQO8_1_B2_ramp = "7633C"
    Public Const DSP_EQO8_1_B3_a = "76343"
    Public Const DSP_EQO8_1_B3_b = "76344"
    Public Const DSP_EQO8_1_B3_clip = "7A0D2"
    Public Const DSP_EQO8_1_B3_g = "76345"
    Public Const DSP_EQO8_1_B3_holdcount = "76347"
    Public Const DSP_EQO8_1_B3_minusone = "76346"
    Public Const DSP_EQO8_1_B3_ramp = "76342"
    Public Const DSP_EQO8_1_B4_a = "76349"
    Public Const DSP_EQO8_1_B4_b = "7634A"
    Public Const DSP_EQO8_1_B4_clip = "7A0D3"
    Public Const DSP_EQO8_1_B4_g = "7634B"
    Public Const DSP_EQO8_1_B4_holdcount = "7634D"
    Public Const DSP_EQO8_1_B4_minusone = "7634C"
    Public Const DSP_EQO8_1_B4_ramp = "76348"
    Public Const DSP_EQO8_1_B5_a = "7634F"
    Public Const DSP_EQO8_1_B5_b = "76350"
    Public Const DSP_EQO8_1_B5_clip = "7A0D4"
    Public Const DSP_EQO8_1_B5_g = "76351"
    Public Const DSP_EQO8_1_B5_holdcount = "76353"
    Public Const DSP_EQO8_1_B5_minusone = "76352"
    Public Const DSP_EQO8_1_B5_ramp = "7634E"
    Public Const DSP_EQO8_1_B6_a = "76355"
    Public Const DSP_EQO8_1_B6_b = "76356"
    Public Const DSP_EQO8_1_B6_clip = "7A0D5"
    Public Const DSP_EQO8_1_B6_g = "76357"
    Public Const DSP_EQO8_1_B6_holdcount = "76359"
    Public Const DSP_EQO8_1_B6_minusone = "76358"
    Public Const DSP_EQO8_1_B6_ramp = "76354"
    Public Const DSP_EQO8_1_B7_a = "7635B"
    Public Const DSP_EQO8_1_B7_b = "7635C"
    Public Const DSP_EQO8_1_B7_clip = "7A0D6"
    Public Const DSP_EQO8_1_B7_g = "7635D"
    ''' <summary>
    ''' The last output EQ address. The NetTX holdcount follows at 76360.
    ''' </summary>
    Public Const DSP_EQO8_1_B7_holdcount = "7635F"
    Public Const DSP_EQO8_1_B7_minusone = "7635E"
    Public Const DSP_EQO8_1_B7_ramp = "7635A"
    ''' <summary>
    ''' Holdcount 76360 comes before ramp 76361, the reverse of the NetRX group. gn is 76361 + n,
    ''' and channelclip n is 7A0D6 + n.
    ''' </summary>
    Public Const CS496122_NetTXLevels_channelclip1 = "7A0D7"
    Public Const CS496122_NetTXLevels_channelclip2 = "7A0D8"
    Public Const CS496122_NetTXLevels_channelclip3 = "7A0D9"
    Public Const CS496122_NetTXLevels_channelclip4 = "7A0DA"
    Public Const CS496122_NetTXLevels_channelclip5 = "7A0DB"
    Public Const CS496122_NetTXLevels_channelclip6 = "7A0DC"
    Public Const CS496122_NetTXLevels_channelclip7 = "7A0DD"
    Public Const CS496122_NetTXLevels_channelclip8 = "7A0DE"
    ''' <summary>
    ''' g1 = NetTX ramp 76361 + 1.
    ''' </summary>
    Public Const CS496122_NetTXLevels_g1 = "76362"
    Public Const CS496122_NetTXLevels_g2 = "76363"
    Public Const CS496122_NetTXLevels_g3 = "76364"
    Public Const CS496122_NetTXLevels_g4 = "76365"
    Public Const CS496122_NetTXLevels_g5 = "76366"
    Public Const CS496122_NetTXLevels_g6 = "76367"
    Public Const CS496122_NetTXLevels_g7 = "76368"
    Public Const CS496122_NetTXLevels_g8 = "76369"
    ''' <summary>
    ''' The NetTX holdcount takes the address right after output EQ.
    ''' </summary>
    Public Const CS496122_NetTXLevels_holdcount = "76360"
    ''' <summary>
    ''' The NetTX ramp is one above its holdcount.
    ''' </summary>
    Public Const CS496122_NetTXLevels_ramp = "76361"
    ''' <summary>
    ''' OID_ClipS(1) returns this address. The eight GNO8 clips run from 7A0DF to 7A0E6, after NetTX
    ''' channelclip8.
    ''' </summary>
    Public Const DSP_GNO8_channelclip1 = "7A0DF"
    Public Const DSP_GNO8_channelclip2 = "7A0E0"
    Public Const DSP_GNO8_channelclip3 = "7A0E1"
    Public Const DSP_GNO8_channelclip4 = "7A0E2"
    Public Const DSP_GNO8_channelclip5 = "7A0E3"
    Public Const DSP_GNO8_channelclip6 = "7A0E4"
    Public Const DSP_GNO8_channelclip7 = "7A0E5"
    Public Const DSP_GNO8_channelclip8 = "7A0E6"
    ''' <summary>
    ''' OID_GananciaS(1) returns this address. GNO8 holdcount 7636A and ramp 7636B directly follow
    ''' NetTX g8 at 76369, and gain n is 7636B + n.
    ''' </summary>
    Public Const DSP_GNO8_g1 = "7636C"
    Public Const DSP_GNO8_g2 = "7636D"
    Public Const DSP_GNO8_g3 = "7636E"
    Public Const DSP_GNO8_g4 = "7636F"
    Public Const DSP_GNO8_g5 = "76370"
    Public Const DSP_GNO8_g6 = "76371"
    Public Const DSP_GNO8_g7 = "76372"
    Public Const DSP_GNO8_g8 = "76373"
    ''' <summary>
    ''' The first GNO8 address, directly after NetTX g8.
    ''' </summary>
    Public Const DSP_GNO8_holdcount = "7636A"
    Public Const DSP_GNO8_ramp = "7636B"
    ''' <summary>
    ''' Each output channel takes twelve addresses: four for TNO8_n (holdcount, ramp, input1 send,
    ''' input2 send), then eight for LMO8_n in CSI8 order, with PeakSquareDetector in place of
    ''' MeanSquareDetector. Channels run from 8 down to 1.
    ''' </summary>
    Public Const DSP_TNO8_8_holdcount = "76374"
    ''' <summary>
    ''' OID_Tono_Gain(8, 1) returns this address: holdcount + 2.
    ''' </summary>
    Public Const DSP_TNO8_8_input1output1send = "76376"
    ''' <summary>
    ''' OID_Tono_Gain(8, 2) returns this address: holdcount + 3.
    ''' </summary>
    Public Const DSP_TNO8_8_input2output1send = "76377"
    ''' <summary>
    ''' Each output channel has four 7A values: outputclip1, maxpeak, region and reduction. That
    ''' gives a 7A stride of 4, starting after GNO8 channelclip8 at 7A0E6.
    ''' </summary>
    Public Const DSP_TNO8_8_outputclip1 = "7A0E7"
    Public Const DSP_TNO8_8_ramp = "76375"
    ''' <summary>
    ''' The limiter's eight addresses start at TNO8 holdcount + 4 and follow the CSI8 order.
    ''' </summary>
    Public Const DSP_LMO8_8_PeakSquareDetector_inputdisable1 = "76378"
    ''' <summary>
    ''' maxpeak takes the place of the compressor's maxrms, one above the channel's outputclip1.
    ''' </summary>
    Public Const DSP_LMO8_8_PeakSquareDetector_maxpeak = "7A0E8"
    Public Const DSP_LMO8_8_PeakSquareDetector_tc = "76379"
    Public Const DSP_LMO8_8_Compressor_dspattack = "7637D"
    Public Const DSP_LMO8_8_Compressor_dspbypass = "7637F"
    Public Const DSP_LMO8_8_Compressor_dspratio = "7637C"
    Public Const DSP_LMO8_8_Compressor_dspreduction = "7A0EA"
    Public Const DSP_LMO8_8_Compressor_dsprelease = "7637E"
    Public Const DSP_LMO8_8_Compressor_region = "7A0E9"
    Public Const DSP_LMO8_8_Compressor_softknee = "7637B"
    Public Const DSP_LMO8_8_Compressor_threshold = "7637A"
    ''' <summary>
    ''' 76374 + 0xC = 76380: 4 TNO8 addresses plus 8 LMO8 addresses.
    ''' </summary>
    Public Const DSP_TNO8_7_holdcount = "76380"
    Public Const DSP_TNO8_7_input1output1send = "76382"
    Public Const DSP_TNO8_7_input2output1send = "76383"
    ''' <summary>
    ''' 7A0E7 + 4 = 7A0EB.
    ''' </summary>
    Public Const DSP_TNO8_7_outputclip1 = "7A0EB"
    Public Const DSP_TNO8_7_ramp = "76381"
    Public Const DSP_LMO8_7_PeakSquareDetector_inputdisable1 = "76384"
    Public Const DSP_LMO8_7_PeakSquareDetector_maxpeak = "7A0EC"
    Public Const DSP_LMO8_7_PeakSquareDetector_tc = "76385"
    Public Const DSP_LMO8_7_Compressor_dspattack = "76389"
    Public Const DSP_LMO8_7_Compressor_dspbypass = "7638B"
    Public Const DSP_LMO8_7_Compressor_dspratio = "76388"
    Public Const DSP_LMO8_7_Compressor_dspreduction = "7A0EE"
    Public Const DSP_LMO8_7_Compressor_dsprelease = "7638A"
    Public Const DSP_LMO8_7_Compressor_region = "7A0ED"
    Public Const DSP_LMO8_7_Compressor_softknee = "76387"
    Public Const DSP_LMO8_7_Compressor_threshold = "76386"
    Public Const DSP_TNO8_6_holdcount = "7638C"
    Public Const DSP_TNO8_6_input1output1send = "7638E"
    Public Const DSP_TNO8_6_input2output1send = "7638F"
    Public Const DSP_TNO8_6_outputclip1 = "7A0EF"
    Public Const DSP_TNO8_6_ramp = "7638D"
    Public Const DSP_LMO8_6_PeakSquareDetector_inputdisable1 = "76390"
    Public Const DSP_LMO8_6_PeakSquareDetector_maxpeak = "7A0F0"
    Public Const DSP_LMO8_6_PeakSquareDetector_tc = "76391"
    Public Const DSP_LMO8_6_Compressor_dspattack = "76395"
    Public Const DSP_LMO8_6_Compressor_dspbypass = "76397"
    Public Const DSP_LMO8_6_Compressor_dspratio = "76394"
    Public Const DSP_LMO8_6_Compressor_dspreduction = "7A0F2"
    Public Const DSP_LMO8_6_Compressor_dsprelease = "76396"
    Public Const DSP_LMO8_6_Compressor_region = "7A0F1"
    Public Const DSP_LMO8_6_Compressor_softknee = "76393"
    Public Const DSP_LMO8_6_Compressor_threshold = "76392"
    Public Const DSP_TNO8_5_holdcount = "76398"
    Public Const DSP_TNO8_5_input1output1send = "7639A"
    Public Const DSP_TNO8_5_input2output1send = "7639B"
    Public Const DSP_TNO8_5_outputclip1 = "7A0F3"
    Public Const DSP_TNO8_5_ramp = "76399"
    Public Const DSP_LMO8_5_PeakSquareDetector_inputdisable1 = "7639C"
    Public Const DSP_LMO8_5_PeakSquareDetector_maxpeak = "7A0F4"
    Public Const DSP_LMO8_5_PeakSquareDetector_tc = "7639D"
    Public Const DSP_LMO8_5_Compressor_dspattack = "763A1"
    Public Const DSP_LMO8_5_Compressor_dspbypass = "763A3"
    Public Const DSP_LMO8_5_Compressor_dspratio = "763A0"
    Public Const DSP_LMO8_5_Compressor_dspreduction = "7A0F6"
    Public Const DSP_LMO8_5_Compressor_dsprelease = "763A2"
    Public Const DSP_LMO8_5_Compressor_region = "7A0F5"
    Public Const DSP_LMO8_5_Compressor_softknee = "7639F"
    Public Const DSP_LMO8_5_Compressor_threshold = "7639E"
    Public Const DSP_TNO8_4_holdcount = "763A4"
    Public Const DSP_TNO8_4_input1output1send = "763A6"
    Public Const DSP_TNO8_4_input2output1send = "763A7"
    Public Const DSP_TNO8_4_outputclip1 = "7A0F7"
    Public Const DSP_TNO8_4_ramp = "763A5"
    Public Const DSP_LMO8_4_PeakSquareDetector_inputdisable1 = "763A8"
    Public Const DSP_LMO8_4_PeakSquareDetector_maxpeak = "7A0F8"
    Public Const DSP_LMO8_4_PeakSquareDetector_tc = "763A9"
    Public Const DSP_LMO8_4_Compressor_dspattack = "763AD"
    Public Const DSP_LMO8_4_Compressor_dspbypass = "763AF"
    Public Const DSP_LMO8_4_Compressor_dspratio = "763AC"
    Public Const DSP_LMO8_4_Compressor_dspreduction = "7A0FA"
    Public Const DSP_LMO8_4_Compressor_dsprelease = "763AE"
    Public Const DSP_LMO8_4_Compressor_region = "7A0F9"
    Public Const DSP_LMO8_4_Compressor_softknee = "763AB"
    Public Const DSP_LMO8_4_Compressor_threshold = "763AA"
    Public Const DSP_TNO8_3_holdcount = "763B0"
    Public Const DSP_TNO8_3_input1output1send = "763B2"
    Public Const DSP_TNO8_3_input2output1send = "763B3"
    Public Const DSP_TNO8_3_outputclip1 = "7A0FB"
    Public Const DSP_TNO8_3_ramp = "763B1"
    Public Const DSP_LMO8_3_PeakSquareDetector_inputdisable1 = "763B4"
    Public Const DSP_LMO8_3_PeakSquareDetector_maxpeak = "7A0FC"
    Public Const DSP_LMO8_3_PeakSquareDetector_tc = "763B5"
    Public Const DSP_LMO8_3_Compressor_dspattack = "763B9"
    Public Const DSP_LMO8_3_Compressor_dspbypass = "763BB"
    Public Const DSP_LMO8_3_Compressor_dspratio = "763B8"
    Public Const DSP_LMO8_3_Compressor_dspreduction = "7A0FE"
    Public Const DSP_LMO8_3_Compressor_dsprelease = "763BA"
    Public Const DSP_LMO8_3_Compressor_region = "7A0FD"
    Public Const DSP_LMO8_3_Compressor_softknee = "763B7"
    Public Const DSP_LMO8_3_Compressor_threshold = "763B6"
    Public Const DSP_TNO8_2_holdcount = "763BC"
    Public Const DSP_TNO8_2_input1output1send = "763BE"
    Public Const DSP_TNO8_2_input2output1send = "763BF"
    Public Const DSP_TNO8_2_outputclip1 = "7A0FF"
    Public Const DSP_TNO8_2_ramp = "763BD"
    Public Const DSP_LMO8_2_PeakSquareDetector_inputdisable1 = "763C0"
    Public Const DSP_LMO8_2_PeakSquareDetector_maxpeak = "7A100"
    Public Const DSP_LMO8_2_PeakSquareDetector_tc = "763C1"
    Public Const DSP_LMO8_2_Compressor_dspattack = "763C5"
    Public Const DSP_LMO8_2_Compressor_dspbypass = "763C7"
    Public Const DSP_LMO8_2_Compressor_dspratio = "763C4"
    Public Const DSP_LMO8_2_Compressor_dspreduction = "7A102"
    Public Const DSP_LMO8_2_Compressor_dsprelease = "763C6"
    Public Const DSP_LMO8_2_Compressor_region = "7A101"
    Public Const DSP_LMO8_2_Compressor_softknee = "763C3"
    Public Const DSP_LMO8_2_Compressor_threshold = "763C2"
    ''' <summary>
    ''' 76374 + 7 × 0xC = 76374 + 0x54 = 763C8.
    ''' </summary>
    Public Const DSP_TNO8_1_holdcount = "763C8"
    ''' <summary>
    ''' OID_Tono_Gain(1, 1) returns this address. It is the highest TNO8 send, because the blocks
    ''' run downward in channel number.
    ''' </summary>
    Public Const DSP_TNO8_1_input1output1send = "763CA"
    Public Const DSP_TNO8_1_input2output1send = "763CB"
    Public Const DSP_TNO8_1_outputclip1 = "7A103"
    Public Const DSP_TNO8_1_ramp = "763C9"
    Public Const DSP_LMO8_1_PeakSquareDetector_inputdisable1 = "763CC"
    Public Const DSP_LMO8_1_PeakSquareDetector_maxpeak = "7A104"
    Public Const DSP_LMO8_1_PeakSquareDetector_tc = "763CD"
    Public Const DSP_LMO8_1_Compressor_dspattack = "763D1"
    ''' <summary>
    ''' The last LMO8 address. DLO8_8 begins at the next one, 763D4.
    ''' </summary>
    Public Const DSP_LMO8_1_Compressor_dspbypass = "763D3"
    Public Const DSP_LMO8_1_Compressor_dspratio = "763D0"
    Public Const DSP_LMO8_1_Compressor_dspreduction = "7A106"
    Public Const DSP_LMO8_1_Compressor_dsprelease = "763D2"
    Public Const DSP_LMO8_1_Compressor_region = "7A105"
    Public Const DSP_LMO8_1_Compressor_softknee = "763CF"
    ''' <summary>
    ''' threshold is LMO8 inputdisable1 + 2, as in the CSI8 layout.
    ''' </summary>
    Public Const DSP_LMO8_1_Compressor_threshold = "763CE"
    ''' <summary>
    ''' Each DLO8 block is holdcount, ramp, delay1, delaygain1, four addresses each, from channel 8
    ''' down to 1.
    ''' </summary>
    Public Const DSP_DLO8_8_delay1 = "763D6"
    Public Const DSP_DLO8_8_delaygain1 = "763D7"
    ''' <summary>
    ''' The first DLO8 address, after LMO8_1's bypass at 763D3.
    ''' </summary>
    Public Const DSP_DLO8_8_holdcount = "763D4"
    ''' <summary>
    ''' The DLO8_8 ramp is one above its holdcount.
    ''' </summary>
    Public Const DSP_DLO8_8_ramp = "763D5"
    ''' <summary>
    ''' The tap clips run from 7A107 (channel 8) to 7A10E (channel 1), after LMO8_1's reduction at
    ''' 7A106.
    ''' </summary>
    Public Const DSP_DLO8_8_tapclip1 = "7A107"
    ''' <summary>
    ''' 763D6 + 4 = 763DA, the DLO8 stride.
    ''' </summary>
    Public Const DSP_DLO8_7_delay1 = "763DA"
    Public Const DSP_DLO8_7_delaygain1 = "763DB"
    Public Const DSP_DLO8_7_holdcount = "763D8"
    Public Const DSP_DLO8_7_ramp = "763D9"
    Public Const DSP_DLO8_7_tapclip1 = "7A108"
    Public Const DSP_DLO8_6_delay1 = "763DE"
    Public Const DSP_DLO8_6_delaygain1 = "763DF"
    Public Const DSP_DLO8_6_holdcount = "763DC"
    Public Const DSP_DLO8_6_ramp = "763DD"
    Public Const DSP_DLO8_6_tapclip1 = "7A109"
    Public Const DSP_DLO8_5_delay1 = "763E2"
    Public Const DSP_DLO8_5_delaygain1 = "763E3"
    Public Const DSP_DLO8_5_holdcount = "763E0"
    Public Const DSP_DLO8_5_ramp = "763E1"
    Public Const DSP_DLO8_5_tapclip1 = "7A10A"
    Public Const DSP_DLO8_4_delay1 = "763E6"
    Public Const DSP_DLO8_4_delaygain1 = "763E7"
    Public Const DSP_DLO8_4_holdcount = "763E4"
    Public Const DSP_DLO8_4_ramp = "763E5"
    Public Const DSP_DLO8_4_tapclip1 = "7A10B"
    Public Const DSP_DLO8_3_delay1 = "763EA"
    Public Const DSP_DLO8_3_delaygain1 = "763EB"
    Public Const DSP_DLO8_3_holdcount = "763E8"
    Public Const DSP_DLO8_3_ramp = "763E9"
    Public Const DSP_DLO8_3_tapclip1 = "7A10C"
    Public Const DSP_DLO8_2_delay1 = "763EE"
    Public Const DSP_DLO8_2_delaygain1 = "763EF"
    Public Const DSP_DLO8_2_holdcount = "763EC"
    Public Const DSP_DLO8_2_ramp = "763ED"
    Public Const DSP_DLO8_2_tapclip1 = "7A10D"
    ''' <summary>
    ''' OID_Delay_Delay(1) returns this address: 763D6 + 7 × 4.
    ''' </summary>
    Public Const DSP_DLO8_1_delay1 = "763F2"
    Public Const DSP_DLO8_1_delaygain1 = "763F3"
    Public Const DSP_DLO8_1_holdcount = "763F0"
    Public Const DSP_DLO8_1_ramp = "763F1"
    ''' <summary>
    ''' The last tap clip. The DAO clips start at 7A10F.
    ''' </summary>
    Public Const DSP_DLO8_1_tapclip1 = "7A10E"
    ''' <summary>
    ''' The 7A address after DLO8_1's tap clip.
    ''' </summary>
    Public Const CS496122_DAOLevels_channelclip1 = "7A10F"
    Public Const CS496122_DAOLevels_channelclip2 = "7A110"
    Public Const CS496122_DAOLevels_channelclip3 = "7A111"
    Public Const CS496122_DAOLevels_channelclip4 = "7A112"
    Public Const CS496122_DAOLevels_channelclip5 = "7A113"
    Public Const CS496122_DAOLevels_channelclip6 = "7A114"
    Public Const CS496122_DAOLevels_channelclip7 = "7A115"
    Public Const CS496122_DAOLevels_channelclip8 = "7A116"
    ''' <summary>
    ''' DAO gain n is ramp 763F5 + n.
    ''' </summary>
    Public Const CS496122_DAOLevels_g1 = "763F6"
    Public Const CS496122_DAOLevels_g2 = "763F7"
    Public Const CS496122_DAOLevels_g3 = "763F8"
    Public Const CS496122_DAOLevels_g4 = "763F9"
    Public Const CS496122_DAOLevels_g5 = "763FA"
    Public Const CS496122_DAOLevels_g6 = "763FB"
    Public Const CS496122_DAOLevels_g7 = "763FC"
    Public Const CS496122_DAOLevels_g8 = "763FD"
    ''' <summary>
    ''' The DAO holdcount follows DLO8_1's delaygain1 at 763F3.
    ''' </summary>
    Public Const CS496122_DAOLevels_holdcount = "763F4"
    ''' <summary>
    ''' The DAO ramp lies between holdcount 763F4 and g1 763F6.
    ''' </summary>
    Public Const CS496122_DAOLevels_ramp = "763F5"
    ''' <summary>
    ''' Same layout as MTI16, starting at 7A117: ms, pk, mshold, pkhold for each meter.
    ''' </summary>
    Public Const DSP_MTO16_coeffpeak = "763FF"
    ''' <summary>
    ''' The first MTO16 setting, after DAO g8 at 763FD.
    ''' </summary>
    Public Const DSP_MTO16_coeffrms = "763FE"
    Public Const DSP_MTO16_holdcount = "76400"
    ''' <summary>
    ''' The highest address in the 76 block.
    ''' </summary>
    Public Const DSP_MTO16_infinitepeakhold = "76401"
    ''' <summary>
    ''' The first MTO16 meter value, after DAO channelclip8 at 7A116. Meter n's ms is 7A117 + 4(n −
    ''' 1).
    ''' </summary>
    Public Const DSP_MTO16_ms1 = "7A117"
    ''' <summary>
    ''' 7A117 + 4 × 9 = 7A13B.
    ''' </summary>
    Public Const DSP_MTO16_ms10 = "7A13B"
    Public Const DSP_MTO16_ms11 = "7A13F"
    Public Const DSP_MTO16_ms12 = "7A143"
    Public Const DSP_MTO16_ms13 = "7A147"
    Public Const DSP_MTO16_ms14 = "7A14B"
    Public Const DSP_MTO16_ms15 = "7A14F"
    Public Const DSP_MTO16_ms16 = "7A153"
    Public Const DSP_MTO16_ms2 = "7A11B"
    Public Const DSP_MTO16_ms3 = "7A11F"
    Public Const DSP_MTO16_ms4 = "7A123"
    Public Const DSP_MTO16_ms5 = "7A127"
    Public Const DSP_MTO16_ms6 = "7A12B"
    Public Const DSP_MTO16_ms7 = "7A12F"
    Public Const DSP_MTO16_ms8 = "7A133"
    Public Const DSP_MTO16_ms9 = "7A137"
    Public Const DSP_MTO16_mshold1 = "7A119"
    Public Const DSP_MTO16_mshold10 = "7A13D"
    Public Const DSP_MTO16_mshold11 = "7A141"
    Public Const DSP_MTO16_mshold12 = "7A145"
    Public Const DSP_MTO16_mshold13 = "7A149"
    Public Const DSP_MTO16_mshold14 = "7A14D"
    Public Const DSP_MTO16_mshold15 = "7A151"
    Public Const DSP_MTO16_mshold16 = "7A155"
    Public Const DSP_MTO16_mshold2 = "7A11D"
    Public Const DSP_MTO16_mshold3 = "7A121"
    Public Const DSP_MTO16_mshold4 = "7A125"
    Public Const DSP_MTO16_mshold5 = "7A129"
    Public Const DSP_MTO16_mshold6 = "7A12D"
    Public Const DSP_MTO16_mshold7 = "7A131"
    Public Const DSP_MTO16_mshold8 = "7A135"
    Public Const DSP_MTO16_mshold9 = "7A139"
    Public Const DSP_MTO16_pk1 = "7A118"
    Public Const DSP_MTO16_pk10 = "7A13C"
    Public Const DSP_MTO16_pk11 = "7A140"
    Public Const DSP_MTO16_pk12 = "7A144"
    Public Const DSP_MTO16_pk13 = "7A148"
    Public Const DSP_MTO16_pk14 = "7A14C"
    Public Const DSP_MTO16_pk15 = "7A150"
    Public Const DSP_MTO16_pk16 = "7A154"
    Public Const DSP_MTO16_pk2 = "7A11C"
    Public Const DSP_MTO16_pk3 = "7A120"
    Public Const DSP_MTO16_pk4 = "7A124"
    Public Const DSP_MTO16_pk5 = "7A128"
    Public Const DSP_MTO16_pk6 = "7A12C"
    Public Const DSP_MTO16_pk7 = "7A130"
    Public Const DSP_MTO16_pk8 = "7A134"
    Public Const DSP_MTO16_pk9 = "7A138"
    Public Const DSP_MTO16_pkhold1 = "7A11A"
    Public Const DSP_MTO16_pkhold10 = "7A13E"
    Public Const DSP_MTO16_pkhold11 = "7A142"
    Public Const DSP_MTO16_pkhold12 = "7A146"
    Public Const DSP_MTO16_pkhold13 = "7A14A"
    Public Const DSP_MTO16_pkhold14 = "7A14E"
    Public Const DSP_MTO16_pkhold15 = "7A152"
    ''' <summary>
    ''' 7A117 + 63 = 7A156, the highest 7A address in this module.
    ''' </summary>
    Public Const DSP_MTO16_pkhold16 = "7A156"
    Public Const DSP_MTO16_pkhold2 = "7A11E"
    Public Const DSP_MTO16_pkhold3 = "7A122"
    Public Const DSP_MTO16_pkhold4 = "7A126"
    Public Const DSP_MTO16_pkhold5 = "7A12A"
    Public Const DSP_MTO16_pkhold6 = "7A12E"
    Public Const DSP_MTO16_pkhold7 = "7A132"
    Public Const DSP_MTO16_pkhold8 = "7A136"
    Public Const DSP_MTO16_pkhold9 = "7A13A"
    ''' <summary>
    ''' Numbers the OID_ lookups accept. The lookups return an empty string for any number they have
    ''' no case for.
    ''' </summary>
    Public Const MIN_txBUNDLE = 1
    ''' <summary>
    ''' Four TX bundles, matching txBundle1 to txBundle4.
    ''' </summary>
    Public Const MAX_txBUNDLE = 4
    Public Const txBUNDLE_1 = 1
    Public Const txBUNDLE_2 = 2
    Public Const txBUNDLE_3 = 3
    Public Const txBUNDLE_4 = 4
    ''' <summary>
    ''' As on the TX side, the RX lookups use their own cases rather than these bounds.
    ''' </summary>
    Public Const MIN_rxBUNDLE = 1
    ''' <summary>
    ''' Eight RX bundles, matching rxBundle1 to rxBundle8.
    ''' </summary>
    Public Const MAX_rxBUNDLE = 8
    Public Const rxBUNDLE_1 = 1
    Public Const rxBUNDLE_2 = 2
    Public Const rxBUNDLE_3 = 3
    Public Const rxBUNDLE_4 = 4
    Public Const rxBUNDLE_5 = 5
    Public Const rxBUNDLE_6 = 6
    Public Const rxBUNDLE_7 = 7
    Public Const rxBUNDLE_8 = 8
    ''' <summary>
    ''' Subchannels within a bundle run 1–8. The address digit is one less, so subchannel 1 ends in
    ''' "00".
    ''' </summary>
    Public Const MIN_SUB_CANAL = 1
    ''' <summary>
    ''' The only SUB_CANAL constant declared with a type. The others take the type of their literal,
    ''' Integer for these small whole numbers.
    ''' </summary>
    Public Const MAX_SUB_CANAL As Integer = 8
    Public Const SUB_CANAL1 = 1
    Public Const SUB_CANAL2 = 2
    Public Const SUB_CANAL3 = 3
    Public Const SUB_CANAL4 = 4
    Public Const SUB_CANAL5 = 5
    Public Const SUB_CANAL6 = 6
    Public Const SUB_CANAL7 = 7
    Public Const SUB_CANAL8 = 8
    ''' <summary>
    ''' Equals MAX_rxBUNDLE. TX bundles stop at 4, so a range check against MAX_BUNDLE admits TX
    ''' numbers 5 to 8, and OID_txBundle returns an empty string for those.
    ''' </summary>
    Public Const MAX_BUNDLE As Integer = 8
    ''' <summary>
    ''' The same lower bound as MIN_rxBUNDLE and MIN_txBUNDLE.
    ''' </summary>
    Public Const MIN_BUNDLE As Integer = 1
    'Maximo valor que puede tomar cada subcanal de TX
    Public Const MAX_VALOR_TX_SUB_CANAL As Integer = 8
    'Minimo valor que puede tomar cada subcanal de TX
    Public Const MIN_VALOR_TX_SUB_CANAL = 0
    ''' <summary>
    ''' TX subchannel values equal their own index, 0 to 8.
    ''' </summary>
    Public Const V0_TX1_SUB_CANAL = 0
    ''' <summary>
    ''' V1 is 1; each TX value Vn is n.
    ''' </summary>
    Public Const V1_TX1_SUB_CANAL = 1
    Public Const V2_TX1_SUB_CANAL = 2
    Public Const V3_TX1_SUB_CANAL = 3
    Public Const V4_TX1_SUB_CANAL = 4
    Public Const V5_TX1_SUB_CANAL = 5
    Public Const V6_TX1_SUB_CANAL = 6
    Public Const V7_TX1_SUB_CANAL = 7
    ''' <summary>
    ''' The highest named TX value, equal to MAX_VALOR_TX_SUB_CANAL.
    ''' </summary>
    Public Const V8_TX1_SUB_CANAL = 8
    'Maximo valor que puede tomar cada subcanal de RX
    Public Const MAX_VALOR_RX_SUB_CANAL = 40
    'Minimo valor que puede tomar cada subcanal de RX
    Public Const MIN_VALOR_RX_SUB_CANAL = 0
    ''' <summary>
    ''' RX values are 0, then 33–40, so Vn = 32 + n for n ≥ 1. The MIN/MAX bounds alone also admit
    ''' 1–32, which have no named value.
    ''' </summary>
    Public Const V0_RX1_SUB_CANAL = 0
    ''' <summary>
    ''' 32 + 1 = 33.
    ''' </summary>
    Public Const V1_RX1_SUB_CANAL = 33
    Public Const V2_RX1_SUB_CANAL = 34
    Public Const V3_RX1_SUB_CANAL = 35
    Public Const V4_RX1_SUB_CANAL = 36
    Public Const V5_RX1_SUB_CANAL = 37
    Public Const V6_RX1_SUB_CANAL = 38
    Public Const V7_RX1_SUB_CANAL = 39
    ''' <summary>
    ''' 32 + 8 = 40, equal to MAX_VALOR_RX_SUB_CANAL.
    ''' </summary>
    Public Const V8_RX1_SUB_CANAL = 40
    ''' <summary>
    ''' Floor returned for a zero value by aLevelTono, aPinkNoise and aWhiteNoise. adB, adB2, adB3,
    ''' aLevelTonoMaster and the two noise encoders write −100 as a literal instead, so a change
    ''' here must be copied there.
    ''' </summary>
    Public Const MIN_DECIBELIOS = -100

    ''' <summary>
    ''' Any number other than 1–4 returns an empty string rather than raising, so callers must check
    ''' the result before using it as an address.
    ''' </summary>
    Public Function OID_txBundle(ByVal X As Integer) As String
        '********************************************************************
        'Resume: Funcion que devuelve el OID correspondiente al Bundle de TX.
        '********************************************************************
        Select Case X
            ' The cases use the named bundle constants. OID_txSubMap tests literal numbers
            ' instead, so the two functions agree only while txBUNDLE_n equals n.
            Case txBUNDLE_1
                OID_txBundle = txBundle1
            Case txBUNDLE_2
                OID_txBundle = txBundle2
            Case txBUNDLE_3
                OID_txBundle = txBundle3
            Case txBUNDLE_4
                OID_txBundle = txBundle4
            Case Else
                ' Case Else also catches 0 and negative numbers. Assigning the function name sets
                ' the value that End Function returns.
                OID_txBundle = ""
        End Select
    End Function

    ''' <summary>
    ''' Any number other than 1–8 returns an empty string rather than raising.
    ''' </summary>
    Public Function OID_rxBundle(ByVal x As Integer) As String
        '********************************************************************
        'Resume: Funcion que devuelve el OID con el bundle correspondiente.
        '********************************************************************
        Select Case x
            ' OID_rxBundle(1) gives "40100".
            Case rxBUNDLE_1
                OID_rxBundle = rxBundle1
            Case rxBUNDLE_2
                OID_rxBundle = rxBundle2
            Case rxBUNDLE_3
                OID_rxBundle = rxBundle3
            Case rxBUNDLE_4
                OID_rxBundle = rxBundle4
            Case rxBUNDLE_5
                OID_rxBundle = rxBundle5
            Case rxBUNDLE_6
                OID_rxBundle = rxBundle6
            Case rxBUNDLE_7
                OID_rxBundle = rxBundle7
            Case rxBUNDLE_8
                OID_rxBundle = rxBundle8
            Case Else
                ' Out-of-range numbers, including 0, fall here.
                OID_rxBundle = ""
        End Select
    End Function

    ''' <summary>
    ''' Tx selects bundle 1–4 and subCanalBundle the subchannel 1–8. (2, 3) gives "51202", the
    ''' subchannel appearing as subCanalBundle − 1 in the last digit. Any other pair returns an
    ''' empty string. With no As clause this returns an Object holding the string.
    ''' </summary>
    Public Function OID_txSubMap(ByVal Tx As Integer, ByVal subCanalBundle As Integer)
        '********************************************************************
        'Resume: Funcion que devuelve el OID correspondiente al subCanal
        '        seleccionado en el Bundle de TX.
        '********************************************************************
        Select Case Tx
            ' The outer Select chooses the bundle and the inner one the subchannel. Both Case Else
            ' branches return an empty string, so callers cannot tell (1, 9) from (5, 1).
            Case 1
                Select Case subCanalBundle
                    Case 1
                        ' The untyped return makes this an Object that holds the string "50200".
                        OID_txSubMap = txSubMap1B1
                    Case 2
                        OID_txSubMap = txSubMap2B1
                    Case 3
                        OID_txSubMap = txSubMap3B1
                    Case 4
                        OID_txSubMap = txSubMap4B1
                    Case 5
                        OID_txSubMap = txSubMap5B1
                    Case 6
                        OID_txSubMap = txSubMap6B1
                    Case 7
                        OID_txSubMap = txSubMap7B1
                    Case 8
                        OID_txSubMap = txSubMap8B1
                    Case Else
                        ' A subchannel outside 1 to 8 within a valid bundle also returns an empty
                        ' string.
                        OID_txSubMap = ""
                End Select
            Case 2
                Select Case subCanalBundle
                    Case 1
                        OID_txSubMap = txSubMap1B2
                    Case 2
                        OID_txSubMap = txSubMap2B2
                    Case 3
                        OID_txSubMap = txSubMap3B2
                    Case 4
                        OID_txSubMap = txSubMap4B2
                    Case 5
                        OID_txSubMap = txSubMap5B2
                    Case 6
                        OID_txSubMap = txSubMap6B2
                    Case 7
                        OID_txSubMap = txSubMap7B2
                    Case 8
                        OID_txSubMap = txSubMap8B2
                    Case Else
                        OID_txSubMap = ""
                End Select
            Case 3
                Select Case subCanalBundle
                    Case 1
                        OID_txSubMap = txSubMap1B3
                    Case 2
                        OID_txSubMap = txSubMap2B3
                    Case 3
                        OID_txSubMap = txSubMap3B3
                    Case 4
                        OID_txSubMap = txSubMap4B3
                    Case 5
                        OID_txSubMap = txSubMap5B3
                    Case 6
                        OID_txSubMap = txSubMap6B3
                    Case 7
                        OID_txSubMap = txSubMap7B3
                    Case 8
                        OID_txSubMap = txSubMap8B3
                    Case Else
                        OID_txSubMap = ""
                End Select
            Case 4
                Select Case subCanalBundle
                    Case 1
                        OID_txSubMap = txSubMap1B4
                    Case 2
                        OID_txSubMap = txSubMap2B4
                    Case 3
                        OID_txSubMap = txSubMap3B4
                    Case 4
                        OID_txSubMap = txSubMap4B4
                    Case 5
                        OID_txSubMap = txSubMap5B4
                    Case 6
                        OID_txSubMap = txSubMap6B4
                    Case 7
                        OID_txSubMap = txSubMap7B4
                    Case 8
                        OID_txSubMap = txSubMap8B4
                    Case Else
                        OID_txSubMap = ""
                End Select
            Case Else
                ' Bundles outside 1 to 4 return an empty string without looking at the subchannel.
                OID_txSubMap = ""
        End Select
    End Function

    ''' <summary>
    ''' Converts the Object from OID_txSubMap to String. An out-of-range subCanal yields an empty
    ''' string.
    ''' </summary>
    Public Function OID_txSubMap_Tx1(ByVal subCanal As Integer) As String
        '********************************************************************
        'Resume: Funcion que devuelve el OID del BCDP del TX1 correspondiente
        '        al subcanal seleccionado en la interfaz grafica.
        '********************************************************************
        OID_txSubMap_Tx1 = OID_txSubMap(1, subCanal)
    End Function

    ''' <summary>
    ''' Every branch of OID_txSubMap assigns a string, so the conversion to String succeeds. The
    ''' implicit Object-to-String conversion needs Option Strict Off, which the untyped returns in
    ''' this module already require. OID_txSubMap_Tx2(5) gives "51204".
    ''' </summary>
    Public Function OID_txSubMap_Tx2(ByVal subCanal As Integer) As String
        '********************************************************************
        'Resume: Funcion que devuelve el OID del BCDP del TX2 correspondiente
        '        al subcanal seleccionado en la interfaz grafica.
        '********************************************************************
        OID_txSubMap_Tx2 = OID_txSubMap(2, subCanal)
    End Function

    ''' <summary>
    ''' OID_txSubMap_Tx3(1) gives "52200".
    ''' </summary>
    Public Function OID_txSubMap_Tx3(ByVal subCanal As Integer) As String
        '********************************************************************
        'Resume: Funcion que devuelve el OID del BCDP del TX3 correspondiente
        '        al subcanal seleccionado en la interfaz grafica.
        '********************************************************************
        OID_txSubMap_Tx3 = OID_txSubMap(3, subCanal)
    End Function

    ''' <summary>
    ''' OID_txSubMap_Tx4(8) gives "53207". Subchannel 9 gives an empty string.
    ''' </summary>
    Public Function OID_txSubMap_Tx4(ByVal subCanal As Integer) As String
        '********************************************************************
        'Resume: Funcion que devuelve el OID del BCDP del TX4 correspondiente
        '        al subcanal seleccionado en la interfaz grafica.
        '********************************************************************
        OID_txSubMap_Tx4 = OID_txSubMap(4, subCanal)
    End Function

    ''' <summary>
    ''' Rx selects the bundle 1–8 and subCanalBundle the subchannel 1–8; (3, 1) gives "42200". Pairs
    ''' without a case below return an empty string.
    ''' </summary>
    Public Function OID_rxSubMap(ByVal Rx As Integer, ByVal subCanalBundle As Integer) As String
        '********************************************************************
        'Resume: Funcion que devuelve el OID correspondiente al subCanal
        '        seleccionado en el Bundle de RX.
        '********************************************************************
        Select Case Rx
            ' Unlike OID_txSubMap, this function declares As String, so the wrappers below need no
            ' conversion.
            Case 1
                Select Case subCanalBundle
                    Case 1
                        OID_rxSubMap = rxSubMap1B1
                    Case 2
                        OID_rxSubMap = rxSubMap2B1
                    Case 3
                        OID_rxSubMap = rxSubMap3B1
                    Case 4
                        OID_rxSubMap = rxSubMap4B1
                    Case 5
                        OID_rxSubMap = rxSubMap5B1
                    Case 6
                        OID_rxSubMap = rxSubMap6B1
                    Case 7
                        OID_rxSubMap = rxSubMap7B1
                    Case 8
                        OID_rxSubMap = rxSubMap8B1
                    Case Else
                        ' An invalid subchannel in a valid bundle returns an empty string.
                        OID_rxSubMap = ""
                End Select
            Case 2
                Select Case subCanalBundle
                    Case 1
                        OID_rxSubMap = rxSubMap1B2
                    Case 2
                        OID_rxSubMap = rxSubMap2B2
                    Case 3
                        OID_rxSubMap = rxSubMap3B2
                    Case 4
                        OID_rxSubMap = rxSubMap4B2
                    Case 5
                        OID_rxSubMap = rxSubMap5B2
                    Case 6
                        OID_rxSubMap = rxSubMap6B2
                    Case 7
                        OID_rxSubMap = rxSubMap7B2
                    Case 8
                        OID_rxSubMap = rxSubMap8B2
                    Case Else
                        OID_rxSubMap = ""
                End Select
            Case 3
                Select Case subCanalBundle
                    Case 1
                        OID_rxSubMap = rxSubMap1B3
                    Case 2
                        OID_rxSubMap = rxSubMap2B3
                    Case 3
                        OID_rxSubMap = rxSubMap3B3
                    Case 4
                        OID_rxSubMap = rxSubMap4B3
                    Case 5
                        OID_rxSubMap = rxSubMap5B3
                    Case 6
                        OID_rxSubMap = rxSubMap6B3
                    Case 7
                        OID_rxSubMap = rxSubMap7B3
                    Case 8
                        OID_rxSubMap = rxSubMap8B3
                    Case Else
                        OID_rxSubMap = ""
                End Select
            Case 4
                Select Case subCanalBundle
                    Case 1
                        OID_rxSubMap = rxSubMap1B4
                    Case 2
                        OID_rxSubMap = rxSubMap2B4
                    Case 3
                        OID_rxSubMap = rxSubMap3B4
                    Case 4
                        OID_rxSubMap = rxSubMap4B4
                    Case 5
                        OID_rxSubMap = rxSubMap5B4
                    Case 6
                        OID_rxSubMap = rxSubMap6B4
                    Case 7
                        OID_rxSubMap = rxSubMap7B4
                    Case 8
                        OID_rxSubMap = rxSubMap8B4
                    Case Else
                        OID_rxSubMap = ""
                End Select
            Case 5
                Select Case subCanalBundle
                    Case 1
                        OID_rxSubMap = rxSubMap1B5
                    Case 2
                        OID_rxSubMap = rxSubMap2B5
                    Case 3
                        OID_rxSubMap = rxSubMap3B5
                    Case 4
                        OID_rxSubMap = rxSubMap4B5
                    Case 5
                        OID_rxSubMap = rxSubMap5B5
                    Case 6
                        OID_rxSubMap = rxSubMap6B5
                    Case 7
                        OID_rxSubMap = rxSubMap7B5
                    Case 8
                        OID_rxSubMap = rxSubMap8B5
                    Case Else
                        OID_rxSubMap = ""
                End Select
            Case 6
                Select Case subCanalBundle
                    Case 1
                        OID_rxSubMap = rxSubMap1B6
                    Case 2
                        OID_rxSubMap = rxSubMap2B6
                    Case 3
                        OID_rxSubMap = rxSubMap3B6
                    Case 4
                        OID_rxSubMap = rxSubMap4B6
                    Case 5
                        OID_rxSubMap = rxSubMap5B6
                    Case 6
                        OID_rxSubMap = rxSubMap6B6
                    Case 7
                        OID_rxSubMap = rxSubMap7B6
                    Case 8
                        OID_rxSubMap = rxSubMap8B6
                    Case Else
                        OID_rxSubMap = ""
                End Select
            Case 7
                Select Case subCanalBundle
                    Case 1
                        OID_rxSubMap = rxSubMap1B7
                    Case 2
                        OID_rxSubMap = rxSubMap2B7
                    Case 3
                        OID_rxSubMap = rxSubMap3B7
                    Case 4
                        OID_rxSubMap = rxSubMap4B7
                    Case 5
                        OID_rxSubMap = rxSubMap5B7
                    Case 6
                        OID_rxSubMap = rxSubMap6B7
                    Case 7
                        OID_rxSubMap = rxSubMap7B7
                    Case 8
                        OID_rxSubMap = rxSubMap8B7
                    Case Else
                        OID_rxSubMap = ""
                End Select
            Case 8
                Select Case subCanalBundle
                    Case 1
                        OID_rxSubMap = rxSubMap1B8
                    Case 2
                        OID_rxSubMap = rxSubMap2B8
                    Case 3
                        OID_rxSubMap = rxSubMap3B8
                    Case 4
                        OID_rxSubMap = rxSubMap4B8
                    Case 5
                        OID_rxSubMap = rxSubMap5B8
                    Case 6
                        OID_rxSubMap = rxSubMap6B8
                    Case 7
                        OID_rxSubMap = rxSubMap7B8
                    Case 8
                        OID_rxSubMap = rxSubMap8B8
                    Case Else
                        OID_rxSubMap = ""
                End Select
            Case Else
                ' An invalid RX bundle returns an empty string.
                OID_rxSubMap = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_rxSubMap_Rx1(5) gives "40204".
    ''' </summary>
    Public Function OID_rxSubMap_Rx1(ByVal subcanal As Integer) As String
        OID_rxSubMap_Rx1 = OID_rxSubMap(1, subcanal)
    End Function

    ''' <summary>
    ''' OID_rxSubMap_Rx2(8) gives "41207".
    ''' </summary>
    Public Function OID_rxSubMap_Rx2(ByVal subcanal As Integer) As String
        OID_rxSubMap_Rx2 = OID_rxSubMap(2, subcanal)
    End Function

    ''' <summary>
    ''' OID_rxSubMap_Rx3(4) gives "42203".
    ''' </summary>
    Public Function OID_rxSubMap_Rx3(ByVal subcanal As Integer) As String
        OID_rxSubMap_Rx3 = OID_rxSubMap(3, subcanal)
    End Function

    ''' <summary>
    ''' OID_rxSubMap_Rx4(2) gives "43201".
    ''' </summary>
    Public Function OID_rxSubMap_Rx4(ByVal subcanal As Integer) As String
        OID_rxSubMap_Rx4 = OID_rxSubMap(4, subcanal)
    End Function

    ''' <summary>
    ''' OID_rxSubMap_Rx5(6) gives "44205".
    ''' </summary>
    Public Function OID_rxSubMap_Rx5(ByVal subcanal As Integer) As String
        OID_rxSubMap_Rx5 = OID_rxSubMap(5, subcanal)
    End Function

    ''' <summary>
    ''' OID_rxSubMap_Rx6(3) gives "45202".
    ''' </summary>
    Public Function OID_rxSubMap_Rx6(ByVal subcanal As Integer) As String
        OID_rxSubMap_Rx6 = OID_rxSubMap(6, subcanal)
    End Function

    ''' <summary>
    ''' OID_rxSubMap_Rx7(7) gives "46206".
    ''' </summary>
    Public Function OID_rxSubMap_Rx7(ByVal subcanal As Integer) As String
        OID_rxSubMap_Rx7 = OID_rxSubMap(7, subcanal)
    End Function

    ''' <summary>
    ''' OID_rxSubMap_Rx8(1) gives "47200". Subchannel 0 gives an empty string.
    ''' </summary>
    Public Function OID_rxSubMap_Rx8(ByVal subcanal As Integer) As String
        OID_rxSubMap_Rx8 = OID_rxSubMap(8, subcanal)
    End Function

    ''' <summary>
    ''' X selects the TNO8_X block (1–8) and Y its input 1 or 2 send. Anything else returns an empty
    ''' string.
    ''' </summary>
    Public Function OID_Tono_Gain(ByVal X As Integer, ByVal Y As Integer) As String
        ' X = 1 gives the highest TNO8 addresses, because the blocks run downward from 8. (1, 2)
        ' gives 763CB and (8, 1) gives 76376.
        Select Case X
            Case 1
                Select Case Y
                    Case 1
                        OID_Tono_Gain = DSP_TNO8_1_input1output1send
                    Case 2
                        OID_Tono_Gain = DSP_TNO8_1_input2output1send
                    Case Else
                        OID_Tono_Gain = ""
                End Select
            Case 2
                Select Case Y
                    Case 1
                        OID_Tono_Gain = DSP_TNO8_2_input1output1send
                    Case 2
                        OID_Tono_Gain = DSP_TNO8_2_input2output1send
                    Case Else
                        OID_Tono_Gain = ""
                End Select
            Case 3
                Select Case Y
                    Case 1
                        OID_Tono_Gain = DSP_TNO8_3_input1output1send
                    Case 2
                        OID_Tono_Gain = DSP_TNO8_3_input2output1send
                    Case Else
                        OID_Tono_Gain = ""
                End Select
            Case 4
                Select Case Y
                    Case 1
                        OID_Tono_Gain = DSP_TNO8_4_input1output1send
                    Case 2
                        OID_Tono_Gain = DSP_TNO8_4_input2output1send
                    Case Else
                        OID_Tono_Gain = ""
                End Select
            Case 5
                Select Case Y
                    Case 1
                        OID_Tono_Gain = DSP_TNO8_5_input1output1send
                    Case 2
                        OID_Tono_Gain = DSP_TNO8_5_input2output1send
                    Case Else
                        OID_Tono_Gain = ""
                End Select
            Case 6
                Select Case Y
                    Case 1
                        OID_Tono_Gain = DSP_TNO8_6_input1output1send
                    Case 2
                        OID_Tono_Gain = DSP_TNO8_6_input2output1send
                    Case Else
                        OID_Tono_Gain = ""
                End Select
            Case 7
                Select Case Y
                    Case 1
                        OID_Tono_Gain = DSP_TNO8_7_input1output1send
                    Case 2
                        OID_Tono_Gain = DSP_TNO8_7_input2output1send
                    Case Else
                        OID_Tono_Gain = ""
                End Select
            Case 8
                Select Case Y
                    Case 1
                        OID_Tono_Gain = DSP_TNO8_8_input1output1send
                    Case 2
                        OID_Tono_Gain = DSP_TNO8_8_input2output1send
                    Case Else
                        OID_Tono_Gain = ""
                End Select
            Case Else
                ' X outside 1 to 8 returns an empty string regardless of Y.
                OID_Tono_Gain = ""
        End Select
    End Function

    ''' <summary>
    ''' X 1–8 picks the CSI8_X address. All the Compressor lookups below follow this pattern and
    ''' return an empty string outside 1–8.
    ''' </summary>
    Public Function OID_Compressor_Bypass(ByVal X As Integer) As String
        ' X = 8 gives 7601C and X = 1 gives 76182. The gap of 0x166 is five steps of 0x32 plus two
        ' steps of 0x36.
        Select Case X
            Case 1
                OID_Compressor_Bypass = DSP_CSI8_1_Compressor_dspbypass
            Case 2
                OID_Compressor_Bypass = DSP_CSI8_2_Compressor_dspbypass
            Case 3
                OID_Compressor_Bypass = DSP_CSI8_3_Compressor_dspbypass
            Case 4
                OID_Compressor_Bypass = DSP_CSI8_4_Compressor_dspbypass
            Case 5
                OID_Compressor_Bypass = DSP_CSI8_5_Compressor_dspbypass
            Case 6
                OID_Compressor_Bypass = DSP_CSI8_6_Compressor_dspbypass
            Case 7
                OID_Compressor_Bypass = DSP_CSI8_7_Compressor_dspbypass
            Case 8
                OID_Compressor_Bypass = DSP_CSI8_8_Compressor_dspbypass
            Case Else
                OID_Compressor_Bypass = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Compressor_Ratio(3) gives 76117.
    ''' </summary>
    Public Function OID_Compressor_Ratio(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Compressor_Ratio = DSP_CSI8_1_Compressor_dspratio
            Case 2
                OID_Compressor_Ratio = DSP_CSI8_2_Compressor_dspratio
            Case 3
                OID_Compressor_Ratio = DSP_CSI8_3_Compressor_dspratio
            Case 4
                OID_Compressor_Ratio = DSP_CSI8_4_Compressor_dspratio
            Case 5
                OID_Compressor_Ratio = DSP_CSI8_5_Compressor_dspratio
            Case 6
                OID_Compressor_Ratio = DSP_CSI8_6_Compressor_dspratio
            Case 7
                OID_Compressor_Ratio = DSP_CSI8_7_Compressor_dspratio
            Case 8
                OID_Compressor_Ratio = DSP_CSI8_8_Compressor_dspratio
            Case Else
                OID_Compressor_Ratio = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Compressor_Attack(5) gives 760B0.
    ''' </summary>
    Public Function OID_Compressor_Attack(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Compressor_Attack = DSP_CSI8_1_Compressor_dspattack
            Case 2
                OID_Compressor_Attack = DSP_CSI8_2_Compressor_dspattack
            Case 3
                OID_Compressor_Attack = DSP_CSI8_3_Compressor_dspattack
            Case 4
                OID_Compressor_Attack = DSP_CSI8_4_Compressor_dspattack
            Case 5
                OID_Compressor_Attack = DSP_CSI8_5_Compressor_dspattack
            Case 6
                OID_Compressor_Attack = DSP_CSI8_6_Compressor_dspattack
            Case 7
                OID_Compressor_Attack = DSP_CSI8_7_Compressor_dspattack
            Case 8
                OID_Compressor_Attack = DSP_CSI8_8_Compressor_dspattack
            Case Else
                OID_Compressor_Attack = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Compressor_Release(2) gives 7614B.
    ''' </summary>
    Public Function OID_Compressor_Release(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Compressor_Release = DSP_CSI8_1_Compressor_dsprelease
            Case 2
                OID_Compressor_Release = DSP_CSI8_2_Compressor_dsprelease
            Case 3
                OID_Compressor_Release = DSP_CSI8_3_Compressor_dsprelease
            Case 4
                OID_Compressor_Release = DSP_CSI8_4_Compressor_dsprelease
            Case 5
                OID_Compressor_Release = DSP_CSI8_5_Compressor_dsprelease
            Case 6
                OID_Compressor_Release = DSP_CSI8_6_Compressor_dsprelease
            Case 7
                OID_Compressor_Release = DSP_CSI8_7_Compressor_dsprelease
            Case 8
                OID_Compressor_Release = DSP_CSI8_8_Compressor_dsprelease
            Case Else
                OID_Compressor_Release = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Compressor_SoftKnee(6) gives 7607C.
    ''' </summary>
    Public Function OID_Compressor_SoftKnee(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Compressor_SoftKnee = DSP_CSI8_1_Compressor_softknee
            Case 2
                OID_Compressor_SoftKnee = DSP_CSI8_2_Compressor_softknee
            Case 3
                OID_Compressor_SoftKnee = DSP_CSI8_3_Compressor_softknee
            Case 4
                OID_Compressor_SoftKnee = DSP_CSI8_4_Compressor_softknee
            Case 5
                OID_Compressor_SoftKnee = DSP_CSI8_5_Compressor_softknee
            Case 6
                OID_Compressor_SoftKnee = DSP_CSI8_6_Compressor_softknee
            Case 7
                OID_Compressor_SoftKnee = DSP_CSI8_7_Compressor_softknee
            Case 8
                OID_Compressor_SoftKnee = DSP_CSI8_8_Compressor_softknee
            Case Else
                OID_Compressor_SoftKnee = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Compressor_ThresHold(4) gives 760DF.
    ''' </summary>
    Public Function OID_Compressor_ThresHold(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Compressor_ThresHold = DSP_CSI8_1_Compressor_threshold
            Case 2
                OID_Compressor_ThresHold = DSP_CSI8_2_Compressor_threshold
            Case 3
                OID_Compressor_ThresHold = DSP_CSI8_3_Compressor_threshold
            Case 4
                OID_Compressor_ThresHold = DSP_CSI8_4_Compressor_threshold
            Case 5
                OID_Compressor_ThresHold = DSP_CSI8_5_Compressor_threshold
            Case 6
                OID_Compressor_ThresHold = DSP_CSI8_6_Compressor_threshold
            Case 7
                OID_Compressor_ThresHold = DSP_CSI8_7_Compressor_threshold
            Case 8
                OID_Compressor_ThresHold = DSP_CSI8_8_Compressor_threshold
            Case Else
                OID_Compressor_ThresHold = ""
        End Select
    End Function

    ''' <summary>
    ''' These addresses are in the 7A block. X = 8 gives 7A005 and X = 1 gives 7A08B.
    ''' </summary>
    Public Function OID_Compressor_Reduction(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Compressor_Reduction = DSP_CSI8_1_Compressor_dspreduction
            Case 2
                OID_Compressor_Reduction = DSP_CSI8_2_Compressor_dspreduction
            Case 3
                OID_Compressor_Reduction = DSP_CSI8_3_Compressor_dspreduction
            Case 4
                OID_Compressor_Reduction = DSP_CSI8_4_Compressor_dspreduction
            Case 5
                OID_Compressor_Reduction = DSP_CSI8_5_Compressor_dspreduction
            Case 6
                OID_Compressor_Reduction = DSP_CSI8_6_Compressor_dspreduction
            Case 7
                OID_Compressor_Reduction = DSP_CSI8_7_Compressor_dspreduction
            Case 8
                OID_Compressor_Reduction = DSP_CSI8_8_Compressor_dspreduction
            Case Else
                OID_Compressor_Reduction = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Compressor_Region(7) gives 7A00E.
    ''' </summary>
    Public Function OID_Compressor_Region(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Compressor_Region = DSP_CSI8_1_Compressor_region
            Case 2
                OID_Compressor_Region = DSP_CSI8_2_Compressor_region
            Case 3
                OID_Compressor_Region = DSP_CSI8_3_Compressor_region
            Case 4
                OID_Compressor_Region = DSP_CSI8_4_Compressor_region
            Case 5
                OID_Compressor_Region = DSP_CSI8_5_Compressor_region
            Case 6
                OID_Compressor_Region = DSP_CSI8_6_Compressor_region
            Case 7
                OID_Compressor_Region = DSP_CSI8_7_Compressor_region
            Case 8
                OID_Compressor_Region = DSP_CSI8_8_Compressor_region
            Case Else
                OID_Compressor_Region = ""
        End Select
    End Function

    ''' <summary>
    ''' The Limiter lookups map X 1–8 to LMO8_X Compressor_* addresses, so compressor and limiter
    ''' share member names but not addresses.
    ''' </summary>
    Public Function OID_Limiter_Ratio(ByVal X As Integer) As String
        ' X = 1 gives 763D0 and X = 8 gives 7637C. The gap is 0x54, seven output-channel strides
        ' of 0xC.
        Select Case X
            Case 1
                OID_Limiter_Ratio = DSP_LMO8_1_Compressor_dspratio
            Case 2
                OID_Limiter_Ratio = DSP_LMO8_2_Compressor_dspratio
            Case 3
                OID_Limiter_Ratio = DSP_LMO8_3_Compressor_dspratio
            Case 4
                OID_Limiter_Ratio = DSP_LMO8_4_Compressor_dspratio
            Case 5
                OID_Limiter_Ratio = DSP_LMO8_5_Compressor_dspratio
            Case 6
                OID_Limiter_Ratio = DSP_LMO8_6_Compressor_dspratio
            Case 7
                OID_Limiter_Ratio = DSP_LMO8_7_Compressor_dspratio
            Case 8
                OID_Limiter_Ratio = DSP_LMO8_8_Compressor_dspratio
            Case Else
                OID_Limiter_Ratio = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Limiter_Attack(8) gives 7637D.
    ''' </summary>
    Public Function OID_Limiter_Attack(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Limiter_Attack = DSP_LMO8_1_Compressor_dspattack
            Case 2
                OID_Limiter_Attack = DSP_LMO8_2_Compressor_dspattack
            Case 3
                OID_Limiter_Attack = DSP_LMO8_3_Compressor_dspattack
            Case 4
                OID_Limiter_Attack = DSP_LMO8_4_Compressor_dspattack
            Case 5
                OID_Limiter_Attack = DSP_LMO8_5_Compressor_dspattack
            Case 6
                OID_Limiter_Attack = DSP_LMO8_6_Compressor_dspattack
            Case 7
                OID_Limiter_Attack = DSP_LMO8_7_Compressor_dspattack
            Case 8
                OID_Limiter_Attack = DSP_LMO8_8_Compressor_dspattack
            Case Else
                OID_Limiter_Attack = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Limiter_Release(4) gives 763AE.
    ''' </summary>
    Public Function OID_Limiter_Release(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Limiter_Release = DSP_LMO8_1_Compressor_dsprelease
            Case 2
                OID_Limiter_Release = DSP_LMO8_2_Compressor_dsprelease
            Case 3
                OID_Limiter_Release = DSP_LMO8_3_Compressor_dsprelease
            Case 4
                OID_Limiter_Release = DSP_LMO8_4_Compressor_dsprelease
            Case 5
                OID_Limiter_Release = DSP_LMO8_5_Compressor_dsprelease
            Case 6
                OID_Limiter_Release = DSP_LMO8_6_Compressor_dsprelease
            Case 7
                OID_Limiter_Release = DSP_LMO8_7_Compressor_dsprelease
            Case 8
                OID_Limiter_Release = DSP_LMO8_8_Compressor_dsprelease
            Case Else
                OID_Limiter_Release = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Limiter_SoftKnee(2) gives 763C3.
    ''' </summary>
    Public Function OID_Limiter_SoftKnee(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Limiter_SoftKnee = DSP_LMO8_1_Compressor_softknee
            Case 2
                OID_Limiter_SoftKnee = DSP_LMO8_2_Compressor_softknee
            Case 3
                OID_Limiter_SoftKnee = DSP_LMO8_3_Compressor_softknee
            Case 4
                OID_Limiter_SoftKnee = DSP_LMO8_4_Compressor_softknee
            Case 5
                OID_Limiter_SoftKnee = DSP_LMO8_5_Compressor_softknee
            Case 6
                OID_Limiter_SoftKnee = DSP_LMO8_6_Compressor_softknee
            Case 7
                OID_Limiter_SoftKnee = DSP_LMO8_7_Compressor_softknee
            Case 8
                OID_Limiter_SoftKnee = DSP_LMO8_8_Compressor_softknee
            Case Else
                OID_Limiter_SoftKnee = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Limiter_ThresHold(5) gives 7639E.
    ''' </summary>
    Public Function OID_Limiter_ThresHold(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Limiter_ThresHold = DSP_LMO8_1_Compressor_threshold
            Case 2
                OID_Limiter_ThresHold = DSP_LMO8_2_Compressor_threshold
            Case 3
                OID_Limiter_ThresHold = DSP_LMO8_3_Compressor_threshold
            Case 4
                OID_Limiter_ThresHold = DSP_LMO8_4_Compressor_threshold
            Case 5
                OID_Limiter_ThresHold = DSP_LMO8_5_Compressor_threshold
            Case 6
                OID_Limiter_ThresHold = DSP_LMO8_6_Compressor_threshold
            Case 7
                OID_Limiter_ThresHold = DSP_LMO8_7_Compressor_threshold
            Case 8
                OID_Limiter_ThresHold = DSP_LMO8_8_Compressor_threshold
            Case Else
                OID_Limiter_ThresHold = ""
        End Select
    End Function

    ''' <summary>
    ''' The 7A stride here is 4: X = 8 gives 7A0EA and X = 1 gives 7A106.
    ''' </summary>
    Public Function OID_Limiter_Reduction(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Limiter_Reduction = DSP_LMO8_1_Compressor_dspreduction
            Case 2
                OID_Limiter_Reduction = DSP_LMO8_2_Compressor_dspreduction
            Case 3
                OID_Limiter_Reduction = DSP_LMO8_3_Compressor_dspreduction
            Case 4
                OID_Limiter_Reduction = DSP_LMO8_4_Compressor_dspreduction
            Case 5
                OID_Limiter_Reduction = DSP_LMO8_5_Compressor_dspreduction
            Case 6
                OID_Limiter_Reduction = DSP_LMO8_6_Compressor_dspreduction
            Case 7
                OID_Limiter_Reduction = DSP_LMO8_7_Compressor_dspreduction
            Case 8
                OID_Limiter_Reduction = DSP_LMO8_8_Compressor_dspreduction
            Case Else
                OID_Limiter_Reduction = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Limiter_Region(3) gives 7A0FD.
    ''' </summary>
    Public Function OID_Limiter_Region(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Limiter_Region = DSP_LMO8_1_Compressor_region
            Case 2
                OID_Limiter_Region = DSP_LMO8_2_Compressor_region
            Case 3
                OID_Limiter_Region = DSP_LMO8_3_Compressor_region
            Case 4
                OID_Limiter_Region = DSP_LMO8_4_Compressor_region
            Case 5
                OID_Limiter_Region = DSP_LMO8_5_Compressor_region
            Case 6
                OID_Limiter_Region = DSP_LMO8_6_Compressor_region
            Case 7
                OID_Limiter_Region = DSP_LMO8_7_Compressor_region
            Case 8
                OID_Limiter_Region = DSP_LMO8_8_Compressor_region
            Case Else
                OID_Limiter_Region = ""
        End Select
    End Function

    ''' <summary>
    ''' OID_Limiter_Bypass(6) gives 76397.
    ''' </summary>
    Public Function OID_Limiter_Bypass(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Limiter_Bypass = DSP_LMO8_1_Compressor_dspbypass
            Case 2
                OID_Limiter_Bypass = DSP_LMO8_2_Compressor_dspbypass
            Case 3
                OID_Limiter_Bypass = DSP_LMO8_3_Compressor_dspbypass
            Case 4
                OID_Limiter_Bypass = DSP_LMO8_4_Compressor_dspbypass
            Case 5
                OID_Limiter_Bypass = DSP_LMO8_5_Compressor_dspbypass
            Case 6
                OID_Limiter_Bypass = DSP_LMO8_6_Compressor_dspbypass
            Case 7
                OID_Limiter_Bypass = DSP_LMO8_7_Compressor_dspbypass
            Case 8
                OID_Limiter_Bypass = DSP_LMO8_8_Compressor_dspbypass
            Case Else
                OID_Limiter_Bypass = ""
        End Select
    End Function

    ''' <summary>
    ''' X 1–16 picks outputselect X of RTI22O16; any other number gives an empty string.
    ''' </summary>
    Public Function OID_Router(ByVal X As Integer) As String
        ' The result is 761FF + X in hex: X = 16 gives 7620F.
        Select Case X
            Case 1
                OID_Router = DSP_RTI22O16_outputselect1
            Case 2
                OID_Router = DSP_RTI22O16_outputselect2
            Case 3
                OID_Router = DSP_RTI22O16_outputselect3
            Case 4
                OID_Router = DSP_RTI22O16_outputselect4
            Case 5
                OID_Router = DSP_RTI22O16_outputselect5
            Case 6
                OID_Router = DSP_RTI22O16_outputselect6
            Case 7
                OID_Router = DSP_RTI22O16_outputselect7
            Case 8
                OID_Router = DSP_RTI22O16_outputselect8
            Case 9
                OID_Router = DSP_RTI22O16_outputselect9
            Case 10
                OID_Router = DSP_RTI22O16_outputselect10
            Case 11
                OID_Router = DSP_RTI22O16_outputselect11
            Case 12
                OID_Router = DSP_RTI22O16_outputselect12
            Case 13
                OID_Router = DSP_RTI22O16_outputselect13
            Case 14
                OID_Router = DSP_RTI22O16_outputselect14
            Case 15
                OID_Router = DSP_RTI22O16_outputselect15
            Case 16
                OID_Router = DSP_RTI22O16_outputselect16
            Case Else
                OID_Router = ""
        End Select
    End Function

    ''' <summary>
    ''' X 1–8 picks GNI8 gain gX; the outputs use GNO8 in OID_GananciaS.
    ''' </summary>
    Public Function OID_GananciaE(ByVal X As Integer) As String
        ' The result is 761AE + X: X = 3 gives 761B1.
        Select Case X
            Case 1
                OID_GananciaE = DSP_GNI8_g1
            Case 2
                OID_GananciaE = DSP_GNI8_g2
            Case 3
                OID_GananciaE = DSP_GNI8_g3
            Case 4
                OID_GananciaE = DSP_GNI8_g4
            Case 5
                OID_GananciaE = DSP_GNI8_g5
            Case 6
                OID_GananciaE = DSP_GNI8_g6
            Case 7
                OID_GananciaE = DSP_GNI8_g7
            Case 8
                OID_GananciaE = DSP_GNI8_g8
            Case Else
                OID_GananciaE = ""
        End Select
    End Function

    ''' <summary>
    ''' The result is 7636B + X: X = 1 gives 7636C.
    ''' </summary>
    Public Function OID_GananciaS(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_GananciaS = DSP_GNO8_g1
            Case 2
                OID_GananciaS = DSP_GNO8_g2
            Case 3
                OID_GananciaS = DSP_GNO8_g3
            Case 4
                OID_GananciaS = DSP_GNO8_g4
            Case 5
                OID_GananciaS = DSP_GNO8_g5
            Case 6
                OID_GananciaS = DSP_GNO8_g6
            Case 7
                OID_GananciaS = DSP_GNO8_g7
            Case 8
                OID_GananciaS = DSP_GNO8_g8
            Case Else
                OID_GananciaS = ""
        End Select
    End Function

    ''' <summary>
    ''' X 1–8 picks the GNI8 channel clip address; OID_ClipS is the GNO8 counterpart.
    ''' </summary>
    Public Function OID_ClipE(ByVal X As Integer) As String
        ' X = 8 gives 7A09A.
        Select Case X
            Case 1
                OID_ClipE = DSP_GNI8_channelclip1
            Case 2
                OID_ClipE = DSP_GNI8_channelclip2
            Case 3
                OID_ClipE = DSP_GNI8_channelclip3
            Case 4
                OID_ClipE = DSP_GNI8_channelclip4
            Case 5
                OID_ClipE = DSP_GNI8_channelclip5
            Case 6
                OID_ClipE = DSP_GNI8_channelclip6
            Case 7
                OID_ClipE = DSP_GNI8_channelclip7
            Case 8
                OID_ClipE = DSP_GNI8_channelclip8
            Case Else
                OID_ClipE = ""
        End Select
    End Function

    ''' <summary>
    ''' The result is 7A0DE + X: X = 8 gives 7A0E6.
    ''' </summary>
    Public Function OID_ClipS(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_ClipS = DSP_GNO8_channelclip1
            Case 2
                OID_ClipS = DSP_GNO8_channelclip2
            Case 3
                OID_ClipS = DSP_GNO8_channelclip3
            Case 4
                OID_ClipS = DSP_GNO8_channelclip4
            Case 5
                OID_ClipS = DSP_GNO8_channelclip5
            Case 6
                OID_ClipS = DSP_GNO8_channelclip6
            Case 7
                OID_ClipS = DSP_GNO8_channelclip7
            Case 8
                OID_ClipS = DSP_GNO8_channelclip8
            Case Else
                OID_ClipS = ""
        End Select
    End Function

    ''' <summary>
    ''' Returns only the pk address of MTI16 meter 1–16. The same meter's ms address is pk − 1,
    ''' mshold is pk + 1 and pkhold is pk + 2.
    ''' </summary>
    Public Function OID_VolumenE(ByVal X As Integer) As String
        ' pk for meter X is 7A049 + 4(X − 1) + 1. X = 10 gives 7A06E.
        Select Case X
            Case 1
                OID_VolumenE = DSP_MTI16_pk1
            Case 2
                OID_VolumenE = DSP_MTI16_pk2
            Case 3
                OID_VolumenE = DSP_MTI16_pk3
            Case 4
                OID_VolumenE = DSP_MTI16_pk4
            Case 5
                OID_VolumenE = DSP_MTI16_pk5
            Case 6
                OID_VolumenE = DSP_MTI16_pk6
            Case 7
                OID_VolumenE = DSP_MTI16_pk7
            Case 8
                OID_VolumenE = DSP_MTI16_pk8
            Case 9
                OID_VolumenE = DSP_MTI16_pk9
            Case 10
                OID_VolumenE = DSP_MTI16_pk10
            Case 11
                OID_VolumenE = DSP_MTI16_pk11
            Case 12
                OID_VolumenE = DSP_MTI16_pk12
            Case 13
                OID_VolumenE = DSP_MTI16_pk13
            Case 14
                OID_VolumenE = DSP_MTI16_pk14
            Case 15
                OID_VolumenE = DSP_MTI16_pk15
            Case 16
                OID_VolumenE = DSP_MTI16_pk16
            Case Else
                OID_VolumenE = ""
        End Select
    End Function

    ''' <summary>
    ''' Same as OID_VolumenE for the MTO16 meters.
    ''' </summary>
    Public Function OID_VolumenS(ByVal X As Integer) As String
        ' X = 1 gives 7A118. X = 16 gives 7A154.
        Select Case X
            Case 1
                OID_VolumenS = DSP_MTO16_pk1
            Case 2
                OID_VolumenS = DSP_MTO16_pk2
            Case 3
                OID_VolumenS = DSP_MTO16_pk3
            Case 4
                OID_VolumenS = DSP_MTO16_pk4
            Case 5
                OID_VolumenS = DSP_MTO16_pk5
            Case 6
                OID_VolumenS = DSP_MTO16_pk6
            Case 7
                OID_VolumenS = DSP_MTO16_pk7
            Case 8
                OID_VolumenS = DSP_MTO16_pk8
            Case 9
                OID_VolumenS = DSP_MTO16_pk9
            Case 10
                OID_VolumenS = DSP_MTO16_pk10
            Case 11
                OID_VolumenS = DSP_MTO16_pk11
            Case 12
                OID_VolumenS = DSP_MTO16_pk12
            Case 13
                OID_VolumenS = DSP_MTO16_pk13
            Case 14
                OID_VolumenS = DSP_MTO16_pk14
            Case 15
                OID_VolumenS = DSP_MTO16_pk15
            Case 16
                OID_VolumenS = DSP_MTO16_pk16
            Case Else
                OID_VolumenS = ""
        End Select
    End Function

    ''' <summary>
    ''' X picks input EQ block EQI8_X (1–8) and Y band 1–7, returning that band's g address. The
    ''' Frequencia and Bandwidth lookups return b and a of the same band.
    ''' </summary>
    Public Function OID_EntradaEqGanancia(ByVal X As Integer, ByVal Y As Integer) As String
        ' (1, 1) gives 76186 and (8, 7) gives 76044. X = 1 gives the highest input EQ addresses.
        Select Case X
            Case 1
                Select Case Y
                    Case 1
                        OID_EntradaEqGanancia = DSP_EQI8_1_B1_g
                    Case 2
                        OID_EntradaEqGanancia = DSP_EQI8_1_B2_g
                    Case 3
                        OID_EntradaEqGanancia = DSP_EQI8_1_B3_g
                    Case 4
                        OID_EntradaEqGanancia = DSP_EQI8_1_B4_g
                    Case 5
                        OID_EntradaEqGanancia = DSP_EQI8_1_B5_g
                    Case 6
                        OID_EntradaEqGanancia = DSP_EQI8_1_B6_g
                    Case 7
                        OID_EntradaEqGanancia = DSP_EQI8_1_B7_g
                    Case Else
                        OID_EntradaEqGanancia = ""
                End Select
            Case 2
                Select Case Y
                    Case 1
                        OID_EntradaEqGanancia = DSP_EQI8_2_B1_g
                    Case 2
                        OID_EntradaEqGanancia = DSP_EQI8_2_B2_g
                    Case 3
                        OID_EntradaEqGanancia = DSP_EQI8_2_B3_g
                    Case 4
                        OID_EntradaEqGanancia = DSP_EQI8_2_B4_g
                    Case 5
                        OID_EntradaEqGanancia = DSP_EQI8_2_B5_g
                    Case 6
                        OID_EntradaEqGanancia = DSP_EQI8_2_B6_g
                    Case 7
                        OID_EntradaEqGanancia = DSP_EQI8_2_B7_g
                    Case Else
                        OID_EntradaEqGanancia = ""
                End Select
            Case 3
                Select Case Y
                    Case 1
                        OID_EntradaEqGanancia = DSP_EQI8_3_B1_g
                    Case 2
                        OID_EntradaEqGanancia = DSP_EQI8_3_B2_g
                    Case 3
                        OID_EntradaEqGanancia = DSP_EQI8_3_B3_g
                    Case 4
                        OID_EntradaEqGanancia = DSP_EQI8_3_B4_g
                    Case 5
                        OID_EntradaEqGanancia = DSP_EQI8_3_B5_g
                    Case 6
                        OID_EntradaEqGanancia = DSP_EQI8_3_B6_g
                    Case 7
                        OID_EntradaEqGanancia = DSP_EQI8_3_B7_g
                    Case Else
                        OID_EntradaEqGanancia = ""
                End Select
            Case 4
                Select Case Y
                    Case 1
                        OID_EntradaEqGanancia = DSP_EQI8_4_B1_g
                    Case 2
                        OID_EntradaEqGanancia = DSP_EQI8_4_B2_g
                    Case 3
                        OID_EntradaEqGanancia = DSP_EQI8_4_B3_g
                    Case 4
                        OID_EntradaEqGanancia = DSP_EQI8_4_B4_g
                    Case 5
                        OID_EntradaEqGanancia = DSP_EQI8_4_B5_g
                    Case 6
                        OID_EntradaEqGanancia = DSP_EQI8_4_B6_g
                    Case 7
                        OID_EntradaEqGanancia = DSP_EQI8_4_B7_g
                    Case Else
                        OID_EntradaEqGanancia = ""
                End Select
            Case 5
                Select Case Y
                    Case 1
                        OID_EntradaEqGanancia = DSP_EQI8_5_B1_g
                    Case 2
                        OID_EntradaEqGanancia = DSP_EQI8_5_B2_g
                    Case 3
                        OID_EntradaEqGanancia = DSP_EQI8_5_B3_g
                    Case 4
                        OID_EntradaEqGanancia = DSP_EQI8_5_B4_g
                    Case 5
                        OID_EntradaEqGanancia = DSP_EQI8_5_B5_g
                    Case 6
                        OID_EntradaEqGanancia = DSP_EQI8_5_B6_g
                    Case 7
                        OID_EntradaEqGanancia = DSP_EQI8_5_B7_g
                    Case Else
                        OID_EntradaEqGanancia = ""
                End Select
            Case 6
                Select Case Y
                    Case 1
                        OID_EntradaEqGanancia = DSP_EQI8_6_B1_g
                    Case 2
                        OID_EntradaEqGanancia = DSP_EQI8_6_B2_g
                    Case 3
                        OID_EntradaEqGanancia = DSP_EQI8_6_B3_g
                    Case 4
                        OID_EntradaEqGanancia = DSP_EQI8_6_B4_g
                    Case 5
                        OID_EntradaEqGanancia = DSP_EQI8_6_B5_g
                    Case 6
                        OID_EntradaEqGanancia = DSP_EQI8_6_B6_g
                    Case 7
                        OID_EntradaEqGanancia = DSP_EQI8_6_B7_g
                    Case Else
                        OID_EntradaEqGanancia = ""
                End Select
            Case 7
                Select Case Y
                    Case 1
                        OID_EntradaEqGanancia = DSP_EQI8_7_B1_g
                    Case 2
                        OID_EntradaEqGanancia = DSP_EQI8_7_B2_g
                    Case 3
                        OID_EntradaEqGanancia = DSP_EQI8_7_B3_g
                    Case 4
                        OID_EntradaEqGanancia = DSP_EQI8_7_B4_g
                    Case 5
                        OID_EntradaEqGanancia = DSP_EQI8_7_B5_g
                    Case 6
                        OID_EntradaEqGanancia = DSP_EQI8_7_B6_g
                    Case 7
                        OID_EntradaEqGanancia = DSP_EQI8_7_B7_g
                    Case Else
                        OID_EntradaEqGanancia = ""
                End Select
            Case 8
                Select Case Y
                    Case 1
                        OID_EntradaEqGanancia = DSP_EQI8_8_B1_g
                    Case 2
                        OID_EntradaEqGanancia = DSP_EQI8_8_B2_g
                    Case 3
                        OID_EntradaEqGanancia = DSP_EQI8_8_B3_g
                    Case 4
                        OID_EntradaEqGanancia = DSP_EQI8_8_B4_g
                    Case 5
                        OID_EntradaEqGanancia = DSP_EQI8_8_B5_g
                    Case 6
                        OID_EntradaEqGanancia = DSP_EQI8_8_B6_g
                    Case 7
                        OID_EntradaEqGanancia = DSP_EQI8_8_B7_g
                    Case Else
                        OID_EntradaEqGanancia = ""
                End Select
            Case Else
                OID_EntradaEqGanancia = ""
        End Select
    End Function

    ''' <summary>
    ''' Output counterpart of OID_EntradaEqGanancia, using EQO8_X; same ranges and empty-string
    ''' fallback.
    ''' </summary>
    Public Function OID_SalidaEqGanancia(ByVal X As Integer, ByVal Y As Integer) As String
        ' (8, 1) gives 76213 and (1, 7) gives 7635D.
        Select Case X
            Case 1
                Select Case Y
                    Case 1
                        OID_SalidaEqGanancia = DSP_EQO8_1_B1_g
                    Case 2
                        OID_SalidaEqGanancia = DSP_EQO8_1_B2_g
                    Case 3
                        OID_SalidaEqGanancia = DSP_EQO8_1_B3_g
                    Case 4
                        OID_SalidaEqGanancia = DSP_EQO8_1_B4_g
                    Case 5
                        OID_SalidaEqGanancia = DSP_EQO8_1_B5_g
                    Case 6
                        OID_SalidaEqGanancia = DSP_EQO8_1_B6_g
                    Case 7
                        OID_SalidaEqGanancia = DSP_EQO8_1_B7_g
                    Case Else
                        OID_SalidaEqGanancia = ""
                End Select
            Case 2
                Select Case Y
                    Case 1
                        OID_SalidaEqGanancia = DSP_EQO8_2_B1_g
                    Case 2
                        OID_SalidaEqGanancia = DSP_EQO8_2_B2_g
                    Case 3
                        OID_SalidaEqGanancia = DSP_EQO8_2_B3_g
                    Case 4
                        OID_SalidaEqGanancia = DSP_EQO8_2_B4_g
                    Case 5
                        OID_SalidaEqGanancia = DSP_EQO8_2_B5_g
                    Case 6
                        OID_SalidaEqGanancia = DSP_EQO8_2_B6_g
                    Case 7
                        OID_SalidaEqGanancia = DSP_EQO8_2_B7_g
                    Case Else
                        OID_SalidaEqGanancia = ""
                End Select
            Case 3
                Select Case Y
                    Case 1
                        OID_SalidaEqGanancia = DSP_EQO8_3_B1_g
                    Case 2
                        OID_SalidaEqGanancia = DSP_EQO8_3_B2_g
                    Case 3
                        OID_SalidaEqGanancia = DSP_EQO8_3_B3_g
                    Case 4
                        OID_SalidaEqGanancia = DSP_EQO8_3_B4_g
                    Case 5
                        OID_SalidaEqGanancia = DSP_EQO8_3_B5_g
                    Case 6
                        OID_SalidaEqGanancia = DSP_EQO8_3_B6_g
                    Case 7
                        OID_SalidaEqGanancia = DSP_EQO8_3_B7_g
                    Case Else
                        OID_SalidaEqGanancia = ""
                End Select
            Case 4
                Select Case Y
                    Case 1
                        OID_SalidaEqGanancia = DSP_EQO8_4_B1_g
                    Case 2
                        OID_SalidaEqGanancia = DSP_EQO8_4_B2_g
                    Case 3
                        OID_SalidaEqGanancia = DSP_EQO8_4_B3_g
                    Case 4
                        OID_SalidaEqGanancia = DSP_EQO8_4_B4_g
                    Case 5
                        OID_SalidaEqGanancia = DSP_EQO8_4_B5_g
                    Case 6
                        OID_SalidaEqGanancia = DSP_EQO8_4_B6_g
                    Case 7
                        OID_SalidaEqGanancia = DSP_EQO8_4_B7_g
                    Case Else
                        OID_SalidaEqGanancia = ""
                End Select
            Case 5
                Select Case Y
                    Case 1
                        OID_SalidaEqGanancia = DSP_EQO8_5_B1_g
                    Case 2
                        OID_SalidaEqGanancia = DSP_EQO8_5_B2_g
                    Case 3
                        OID_SalidaEqGanancia = DSP_EQO8_5_B3_g
                    Case 4
                        OID_SalidaEqGanancia = DSP_EQO8_5_B4_g
                    Case 5
                        OID_SalidaEqGanancia = DSP_EQO8_5_B5_g
                    Case 6
                        OID_SalidaEqGanancia = DSP_EQO8_5_B6_g
                    Case 7
                        OID_SalidaEqGanancia = DSP_EQO8_5_B7_g
                    Case Else
                        OID_SalidaEqGanancia = ""
                End Select
            Case 6
                Select Case Y
                    Case 1
                        OID_SalidaEqGanancia = DSP_EQO8_6_B1_g
                    Case 2
                        OID_SalidaEqGanancia = DSP_EQO8_6_B2_g
                    Case 3
                        OID_SalidaEqGanancia = DSP_EQO8_6_B3_g
                    Case 4
                        OID_SalidaEqGanancia = DSP_EQO8_6_B4_g
                    Case 5
                        OID_SalidaEqGanancia = DSP_EQO8_6_B5_g
                    Case 6
                        OID_SalidaEqGanancia = DSP_EQO8_6_B6_g
                    Case 7
                        OID_SalidaEqGanancia = DSP_EQO8_6_B7_g
                    Case Else
                        OID_SalidaEqGanancia = ""
                End Select
            Case 7
                Select Case Y
                    Case 1
                        OID_SalidaEqGanancia = DSP_EQO8_7_B1_g
                    Case 2
                        OID_SalidaEqGanancia = DSP_EQO8_7_B2_g
                    Case 3
                        OID_SalidaEqGanancia = DSP_EQO8_7_B3_g
                    Case 4
                        OID_SalidaEqGanancia = DSP_EQO8_7_B4_g
                    Case 5
                        OID_SalidaEqGanancia = DSP_EQO8_7_B5_g
                    Case 6
                        OID_SalidaEqGanancia = DSP_EQO8_7_B6_g
                    Case 7
                        OID_SalidaEqGanancia = DSP_EQO8_7_B7_g
                    Case Else
                        OID_SalidaEqGanancia = ""
                End Select
            Case 8
                Select Case Y
                    Case 1
                        OID_SalidaEqGanancia = DSP_EQO8_8_B1_g
                    Case 2
                        OID_SalidaEqGanancia = DSP_EQO8_8_B2_g
                    Case 3
                        OID_SalidaEqGanancia = DSP_EQO8_8_B3_g
                    Case 4
                        OID_SalidaEqGanancia = DSP_EQO8_8_B4_g
                    Case 5
                        OID_SalidaEqGanancia = DSP_EQO8_8_B5_g
                    Case 6
                        OID_SalidaEqGanancia = DSP_EQO8_8_B6_g
                    Case 7
                        OID_SalidaEqGanancia = DSP_EQO8_8_B7_g
                    Case Else
                        OID_SalidaEqGanancia = ""
                End Select
            Case Else
                OID_SalidaEqGanancia = ""
        End Select
    End Function

    ''' <summary>
    ''' b address of input EQ band Y (1–7) on channel X (1–8).
    ''' </summary>
    Public Function OID_EntradaEqFrequencia(ByVal X As Integer, ByVal Y As Integer) As String
        ' (4, 5) gives 760FF.
        Select Case X
            Case 1
                Select Case Y
                    Case 1
                        OID_EntradaEqFrequencia = DSP_EQI8_1_B1_b
                    Case 2
                        OID_EntradaEqFrequencia = DSP_EQI8_1_B2_b
                    Case 3
                        OID_EntradaEqFrequencia = DSP_EQI8_1_B3_b
                    Case 4
                        OID_EntradaEqFrequencia = DSP_EQI8_1_B4_b
                    Case 5
                        OID_EntradaEqFrequencia = DSP_EQI8_1_B5_b
                    Case 6
                        OID_EntradaEqFrequencia = DSP_EQI8_1_B6_b
                    Case 7
                        OID_EntradaEqFrequencia = DSP_EQI8_1_B7_b
                    Case Else
                        OID_EntradaEqFrequencia = ""
                End Select
            Case 2
                Select Case Y
                    Case 1
                        OID_EntradaEqFrequencia = DSP_EQI8_2_B1_b
                    Case 2
                        OID_EntradaEqFrequencia = DSP_EQI8_2_B2_b
                    Case 3
                        OID_EntradaEqFrequencia = DSP_EQI8_2_B3_b
                    Case 4
                        OID_EntradaEqFrequencia = DSP_EQI8_2_B4_b
                    Case 5
                        OID_EntradaEqFrequencia = DSP_EQI8_2_B5_b
                    Case 6
                        OID_EntradaEqFrequencia = DSP_EQI8_2_B6_b
                    Case 7
                        OID_EntradaEqFrequencia = DSP_EQI8_2_B7_b
                    Case Else
                        OID_EntradaEqFrequencia = ""
                End Select
            Case 3
                Select Case Y
                    Case 1
                        OID_EntradaEqFrequencia = DSP_EQI8_3_B1_b
                    Case 2
                        OID_EntradaEqFrequencia = DSP_EQI8_3_B2_b
                    Case 3
                        OID_EntradaEqFrequencia = DSP_EQI8_3_B3_b
                    Case 4
                        OID_EntradaEqFrequencia = DSP_EQI8_3_B4_b
                    Case 5
                        OID_EntradaEqFrequencia = DSP_EQI8_3_B5_b
                    Case 6
                        OID_EntradaEqFrequencia = DSP_EQI8_3_B6_b
                    Case 7
                        OID_EntradaEqFrequencia = DSP_EQI8_3_B7_b
                    Case Else
                        OID_EntradaEqFrequencia = ""
                End Select
            Case 4
                Select Case Y
                    Case 1
                        OID_EntradaEqFrequencia = DSP_EQI8_4_B1_b
                    Case 2
                        OID_EntradaEqFrequencia = DSP_EQI8_4_B2_b
                    Case 3
                        OID_EntradaEqFrequencia = DSP_EQI8_4_B3_b
                    Case 4
                        OID_EntradaEqFrequencia = DSP_EQI8_4_B4_b
                    Case 5
                        OID_EntradaEqFrequencia = DSP_EQI8_4_B5_b
                    Case 6
                        OID_EntradaEqFrequencia = DSP_EQI8_4_B6_b
                    Case 7
                        OID_EntradaEqFrequencia = DSP_EQI8_4_B7_b
                    Case Else
                        OID_EntradaEqFrequencia = ""
                End Select
            Case 5
                Select Case Y
                    Case 1
                        OID_EntradaEqFrequencia = DSP_EQI8_5_B1_b
                    Case 2
                        OID_EntradaEqFrequencia = DSP_EQI8_5_B2_b
                    Case 3
                        OID_EntradaEqFrequencia = DSP_EQI8_5_B3_b
                    Case 4
                        OID_EntradaEqFrequencia = DSP_EQI8_5_B4_b
                    Case 5
                        OID_EntradaEqFrequencia = DSP_EQI8_5_B5_b
                    Case 6
                        OID_EntradaEqFrequencia = DSP_EQI8_5_B6_b
                    Case 7
                        OID_EntradaEqFrequencia = DSP_EQI8_5_B7_b
                    Case Else
                        OID_EntradaEqFrequencia = ""
                End Select
            Case 6
                Select Case Y
                    Case 1
                        OID_EntradaEqFrequencia = DSP_EQI8_6_B1_b
                    Case 2
                        OID_EntradaEqFrequencia = DSP_EQI8_6_B2_b
                    Case 3
                        OID_EntradaEqFrequencia = DSP_EQI8_6_B3_b
                    Case 4
                        OID_EntradaEqFrequencia = DSP_EQI8_6_B4_b
                    Case 5
                        OID_EntradaEqFrequencia = DSP_EQI8_6_B5_b
                    Case 6
                        OID_EntradaEqFrequencia = DSP_EQI8_6_B6_b
                    Case 7
                        OID_EntradaEqFrequencia = DSP_EQI8_6_B7_b
                    Case Else
                        OID_EntradaEqFrequencia = ""
                End Select
            Case 7
                Select Case Y
                    Case 1
                        OID_EntradaEqFrequencia = DSP_EQI8_7_B1_b
                    Case 2
                        OID_EntradaEqFrequencia = DSP_EQI8_7_B2_b
                    Case 3
                        OID_EntradaEqFrequencia = DSP_EQI8_7_B3_b
                    Case 4
                        OID_EntradaEqFrequencia = DSP_EQI8_7_B4_b
                    Case 5
                        OID_EntradaEqFrequencia = DSP_EQI8_7_B5_b
                    Case 6
                        OID_EntradaEqFrequencia = DSP_EQI8_7_B6_b
                    Case 7
                        OID_EntradaEqFrequencia = DSP_EQI8_7_B7_b
                    Case Else
                        OID_EntradaEqFrequencia = ""
                End Select
            Case 8
                Select Case Y
                    Case 1
                        OID_EntradaEqFrequencia = DSP_EQI8_8_B1_b
                    Case 2
                        OID_EntradaEqFrequencia = DSP_EQI8_8_B2_b
                    Case 3
                        OID_EntradaEqFrequencia = DSP_EQI8_8_B3_b
                    Case 4
                        OID_EntradaEqFrequencia = DSP_EQI8_8_B4_b
                    Case 5
                        OID_EntradaEqFrequencia = DSP_EQI8_8_B5_b
                    Case 6
                        OID_EntradaEqFrequencia = DSP_EQI8_8_B6_b
                    Case 7
                        OID_EntradaEqFrequencia = DSP_EQI8_8_B7_b
                    Case Else
                        OID_EntradaEqFrequencia = ""
                End Select
            Case Else
                OID_EntradaEqFrequencia = ""
        End Select
    End Function

    ''' <summary>
    ''' (2, 3) gives 7631A.
    ''' </summary>
    Public Function OID_SalidaEqFrequencia(ByVal X As Integer, ByVal Y As Integer) As String
        Select Case X
            Case 1
                Select Case Y
                    Case 1
                        OID_SalidaEqFrequencia = DSP_EQO8_1_B1_b
                    Case 2
                        OID_SalidaEqFrequencia = DSP_EQO8_1_B2_b
                    Case 3
                        OID_SalidaEqFrequencia = DSP_EQO8_1_B3_b
                    Case 4
                        OID_SalidaEqFrequencia = DSP_EQO8_1_B4_b
                    Case 5
                        OID_SalidaEqFrequencia = DSP_EQO8_1_B5_b
                    Case 6
                        OID_SalidaEqFrequencia = DSP_EQO8_1_B6_b
                    Case 7
                        OID_SalidaEqFrequencia = DSP_EQO8_1_B7_b
                    Case Else
                        OID_SalidaEqFrequencia = ""
                End Select
            Case 2
                Select Case Y
                    Case 1
                        OID_SalidaEqFrequencia = DSP_EQO8_2_B1_b
                    Case 2
                        OID_SalidaEqFrequencia = DSP_EQO8_2_B2_b
                    Case 3
                        OID_SalidaEqFrequencia = DSP_EQO8_2_B3_b
                    Case 4
                        OID_SalidaEqFrequencia = DSP_EQO8_2_B4_b
                    Case 5
                        OID_SalidaEqFrequencia = DSP_EQO8_2_B5_b
                    Case 6
                        OID_SalidaEqFrequencia = DSP_EQO8_2_B6_b
                    Case 7
                        OID_SalidaEqFrequencia = DSP_EQO8_2_B7_b
                    Case Else
                        OID_SalidaEqFrequencia = ""
                End Select
            Case 3
                Select Case Y
                    Case 1
                        OID_SalidaEqFrequencia = DSP_EQO8_3_B1_b
                    Case 2
                        OID_SalidaEqFrequencia = DSP_EQO8_3_B2_b
                    Case 3
                        OID_SalidaEqFrequencia = DSP_EQO8_3_B3_b
                    Case 4
                        OID_SalidaEqFrequencia = DSP_EQO8_3_B4_b
                    Case 5
                        OID_SalidaEqFrequencia = DSP_EQO8_3_B5_b
                    Case 6
                        OID_SalidaEqFrequencia = DSP_EQO8_3_B6_b
                    Case 7
                        OID_SalidaEqFrequencia = DSP_EQO8_3_B7_b
                    Case Else
                        OID_SalidaEqFrequencia = ""
                End Select
            Case 4
                Select Case Y
                    Case 1
                        OID_SalidaEqFrequencia = DSP_EQO8_4_B1_b
                    Case 2
                        OID_SalidaEqFrequencia = DSP_EQO8_4_B2_b
                    Case 3
                        OID_SalidaEqFrequencia = DSP_EQO8_4_B3_b
                    Case 4
                        OID_SalidaEqFrequencia = DSP_EQO8_4_B4_b
                    Case 5
                        OID_SalidaEqFrequencia = DSP_EQO8_4_B5_b
                    Case 6
                        OID_SalidaEqFrequencia = DSP_EQO8_4_B6_b
                    Case 7
                        OID_SalidaEqFrequencia = DSP_EQO8_4_B7_b
                    Case Else
                        OID_SalidaEqFrequencia = ""
                End Select
            Case 5
                Select Case Y
                    Case 1
                        OID_SalidaEqFrequencia = DSP_EQO8_5_B1_b
                    Case 2
                        OID_SalidaEqFrequencia = DSP_EQO8_5_B2_b
                    Case 3
                        OID_SalidaEqFrequencia = DSP_EQO8_5_B3_b
                    Case 4
                        OID_SalidaEqFrequencia = DSP_EQO8_5_B4_b
                    Case 5
                        OID_SalidaEqFrequencia = DSP_EQO8_5_B5_b
                    Case 6
                        OID_SalidaEqFrequencia = DSP_EQO8_5_B6_b
                    Case 7
                        OID_SalidaEqFrequencia = DSP_EQO8_5_B7_b
                    Case Else
                        OID_SalidaEqFrequencia = ""
                End Select
            Case 6
                Select Case Y
                    Case 1
                        OID_SalidaEqFrequencia = DSP_EQO8_6_B1_b
                    Case 2
                        OID_SalidaEqFrequencia = DSP_EQO8_6_B2_b
                    Case 3
                        OID_SalidaEqFrequencia = DSP_EQO8_6_B3_b
                    Case 4
                        OID_SalidaEqFrequencia = DSP_EQO8_6_B4_b
                    Case 5
                        OID_SalidaEqFrequencia = DSP_EQO8_6_B5_b
                    Case 6
                        OID_SalidaEqFrequencia = DSP_EQO8_6_B6_b
                    Case 7
                        OID_SalidaEqFrequencia = DSP_EQO8_6_B7_b
                    Case Else
                        OID_SalidaEqFrequencia = ""
                End Select
            Case 7
                Select Case Y
                    Case 1
                        OID_SalidaEqFrequencia = DSP_EQO8_7_B1_b
                    Case 2
                        OID_SalidaEqFrequencia = DSP_EQO8_7_B2_b
                    Case 3
                        OID_SalidaEqFrequencia = DSP_EQO8_7_B3_b
                    Case 4
                        OID_SalidaEqFrequencia = DSP_EQO8_7_B4_b
                    Case 5
                        OID_SalidaEqFrequencia = DSP_EQO8_7_B5_b
                    Case 6
                        OID_SalidaEqFrequencia = DSP_EQO8_7_B6_b
                    Case 7
                        OID_SalidaEqFrequencia = DSP_EQO8_7_B7_b
                    Case Else
                        OID_SalidaEqFrequencia = ""
                End Select
            Case 8
                Select Case Y
                    Case 1
                        OID_SalidaEqFrequencia = DSP_EQO8_8_B1_b
                    Case 2
                        OID_SalidaEqFrequencia = DSP_EQO8_8_B2_b
                    Case 3
                        OID_SalidaEqFrequencia = DSP_EQO8_8_B3_b
                    Case 4
                        OID_SalidaEqFrequencia = DSP_EQO8_8_B4_b
                    Case 5
                        OID_SalidaEqFrequencia = DSP_EQO8_8_B5_b
                    Case 6
                        OID_SalidaEqFrequencia = DSP_EQO8_8_B6_b
                    Case 7
                        OID_SalidaEqFrequencia = DSP_EQO8_8_B7_b
                    Case Else
                        OID_SalidaEqFrequencia = ""
                End Select
            Case Else
                OID_SalidaEqFrequencia = ""
        End Select
    End Function

    ''' <summary>
    ''' a address of input EQ band Y (1–7) on channel X (1–8).
    ''' </summary>
    Public Function OID_EntradaEqBandwidth(ByVal X As Integer, ByVal Y As Integer) As String
        ' (3, 1) gives 7611C.
        Select Case X
            Case 1
                Select Case Y
                    Case 1
                        OID_EntradaEqBandwidth = DSP_EQI8_1_B1_a
                    Case 2
                        OID_EntradaEqBandwidth = DSP_EQI8_1_B2_a
                    Case 3
                        OID_EntradaEqBandwidth = DSP_EQI8_1_B3_a
                    Case 4
                        OID_EntradaEqBandwidth = DSP_EQI8_1_B4_a
                    Case 5
                        OID_EntradaEqBandwidth = DSP_EQI8_1_B5_a
                    Case 6
                        OID_EntradaEqBandwidth = DSP_EQI8_1_B6_a
                    Case 7
                        OID_EntradaEqBandwidth = DSP_EQI8_1_B7_a
                    Case Else
                        OID_EntradaEqBandwidth = ""
                End Select
            Case 2
                Select Case Y
                    Case 1
                        OID_EntradaEqBandwidth = DSP_EQI8_2_B1_a
                    Case 2
                        OID_EntradaEqBandwidth = DSP_EQI8_2_B2_a
                    Case 3
                        OID_EntradaEqBandwidth = DSP_EQI8_2_B3_a
                    Case 4
                        OID_EntradaEqBandwidth = DSP_EQI8_2_B4_a
                    Case 5
                        OID_EntradaEqBandwidth = DSP_EQI8_2_B5_a
                    Case 6
                        OID_EntradaEqBandwidth = DSP_EQI8_2_B6_a
                    Case 7
                        OID_EntradaEqBandwidth = DSP_EQI8_2_B7_a
                    Case Else
                        OID_EntradaEqBandwidth = ""
                End Select
            Case 3
                Select Case Y
                    Case 1
                        OID_EntradaEqBandwidth = DSP_EQI8_3_B1_a
                    Case 2
                        OID_EntradaEqBandwidth = DSP_EQI8_3_B2_a
                    Case 3
                        OID_EntradaEqBandwidth = DSP_EQI8_3_B3_a
                    Case 4
                        OID_EntradaEqBandwidth = DSP_EQI8_3_B4_a
                    Case 5
                        OID_EntradaEqBandwidth = DSP_EQI8_3_B5_a
                    Case 6
                        OID_EntradaEqBandwidth = DSP_EQI8_3_B6_a
                    Case 7
                        OID_EntradaEqBandwidth = DSP_EQI8_3_B7_a
                    Case Else
                        OID_EntradaEqBandwidth = ""
                End Select
            Case 4
                Select Case Y
                    Case 1
                        OID_EntradaEqBandwidth = DSP_EQI8_4_B1_a
                    Case 2
                        OID_EntradaEqBandwidth = DSP_EQI8_4_B2_a
                    Case 3
                        OID_EntradaEqBandwidth = DSP_EQI8_4_B3_a
                    Case 4
                        OID_EntradaEqBandwidth = DSP_EQI8_4_B4_a
                    Case 5
                        OID_EntradaEqBandwidth = DSP_EQI8_4_B5_a
                    Case 6
                        OID_EntradaEqBandwidth = DSP_EQI8_4_B6_a
                    Case 7
                        OID_EntradaEqBandwidth = DSP_EQI8_4_B7_a
                    Case Else
                        OID_EntradaEqBandwidth = ""
                End Select
            Case 5
                Select Case Y
                    Case 1
                        OID_EntradaEqBandwidth = DSP_EQI8_5_B1_a
                    Case 2
                        OID_EntradaEqBandwidth = DSP_EQI8_5_B2_a
                    Case 3
                        OID_EntradaEqBandwidth = DSP_EQI8_5_B3_a
                    Case 4
                        OID_EntradaEqBandwidth = DSP_EQI8_5_B4_a
                    Case 5
                        OID_EntradaEqBandwidth = DSP_EQI8_5_B5_a
                    Case 6
                        OID_EntradaEqBandwidth = DSP_EQI8_5_B6_a
                    Case 7
                        OID_EntradaEqBandwidth = DSP_EQI8_5_B7_a
                    Case Else
                        OID_EntradaEqBandwidth = ""
                End Select
            Case 6
                Select Case Y
                    Case 1
                        OID_EntradaEqBandwidth = DSP_EQI8_6_B1_a
                    Case 2
                        OID_EntradaEqBandwidth = DSP_EQI8_6_B2_a
                    Case 3
                        OID_EntradaEqBandwidth = DSP_EQI8_6_B3_a
                    Case 4
                        OID_EntradaEqBandwidth = DSP_EQI8_6_B4_a
                    Case 5
                        OID_EntradaEqBandwidth = DSP_EQI8_6_B5_a
                    Case 6
                        OID_EntradaEqBandwidth = DSP_EQI8_6_B6_a
                    Case 7
                        OID_EntradaEqBandwidth = DSP_EQI8_6_B7_a
                    Case Else
                        OID_EntradaEqBandwidth = ""
                End Select
            Case 7
                Select Case Y
                    Case 1
                        OID_EntradaEqBandwidth = DSP_EQI8_7_B1_a
                    Case 2
                        OID_EntradaEqBandwidth = DSP_EQI8_7_B2_a
                    Case 3
                        OID_EntradaEqBandwidth = DSP_EQI8_7_B3_a
                    Case 4
                        OID_EntradaEqBandwidth = DSP_EQI8_7_B4_a
                    Case 5
                        OID_EntradaEqBandwidth = DSP_EQI8_7_B5_a
                    Case 6
                        OID_EntradaEqBandwidth = DSP_EQI8_7_B6_a
                    Case 7
                        OID_EntradaEqBandwidth = DSP_EQI8_7_B7_a
                    Case Else
                        OID_EntradaEqBandwidth = ""
                End Select
            Case 8
                Select Case Y
                    Case 1
                        OID_EntradaEqBandwidth = DSP_EQI8_8_B1_a
                    Case 2
                        OID_EntradaEqBandwidth = DSP_EQI8_8_B2_a
                    Case 3
                        OID_EntradaEqBandwidth = DSP_EQI8_8_B3_a
                    Case 4
                        OID_EntradaEqBandwidth = DSP_EQI8_8_B4_a
                    Case 5
                        OID_EntradaEqBandwidth = DSP_EQI8_8_B5_a
                    Case 6
                        OID_EntradaEqBandwidth = DSP_EQI8_8_B6_a
                    Case 7
                        OID_EntradaEqBandwidth = DSP_EQI8_8_B7_a
                    Case Else
                        OID_EntradaEqBandwidth = ""
                End Select
            Case Else
                OID_EntradaEqBandwidth = ""
        End Select
    End Function

    ''' <summary>
    ''' (5, 2) gives 76295.
    ''' </summary>
    Public Function OID_SalidaEqBandwidth(ByVal X As Integer, ByVal Y As Integer) As String
        Select Case X
            Case 1
                Select Case Y
                    Case 1
                        OID_SalidaEqBandwidth = DSP_EQO8_1_B1_a
                    Case 2
                        OID_SalidaEqBandwidth = DSP_EQO8_1_B2_a
                    Case 3
                        OID_SalidaEqBandwidth = DSP_EQO8_1_B3_a
                    Case 4
                        OID_SalidaEqBandwidth = DSP_EQO8_1_B4_a
                    Case 5
                        OID_SalidaEqBandwidth = DSP_EQO8_1_B5_a
                    Case 6
                        OID_SalidaEqBandwidth = DSP_EQO8_1_B6_a
                    Case 7
                        OID_SalidaEqBandwidth = DSP_EQO8_1_B7_a
                    Case Else
                        OID_SalidaEqBandwidth = ""
                End Select
            Case 2
                Select Case Y
                    Case 1
                        OID_SalidaEqBandwidth = DSP_EQO8_2_B1_a
                    Case 2
                        OID_SalidaEqBandwidth = DSP_EQO8_2_B2_a
                    Case 3
                        OID_SalidaEqBandwidth = DSP_EQO8_2_B3_a
                    Case 4
                        OID_SalidaEqBandwidth = DSP_EQO8_2_B4_a
                    Case 5
                        OID_SalidaEqBandwidth = DSP_EQO8_2_B5_a
                    Case 6
                        OID_SalidaEqBandwidth = DSP_EQO8_2_B6_a
                    Case 7
                        OID_SalidaEqBandwidth = DSP_EQO8_2_B7_a
                    Case Else
                        OID_SalidaEqBandwidth = ""
                End Select
            Case 3
                Select Case Y
                    Case 1
                        OID_SalidaEqBandwidth = DSP_EQO8_3_B1_a
                    Case 2
                        OID_SalidaEqBandwidth = DSP_EQO8_3_B2_a
                    Case 3
                        OID_SalidaEqBandwidth = DSP_EQO8_3_B3_a
                    Case 4
                        OID_SalidaEqBandwidth = DSP_EQO8_3_B4_a
                    Case 5
                        OID_SalidaEqBandwidth = DSP_EQO8_3_B5_a
                    Case 6
                        OID_SalidaEqBandwidth = DSP_EQO8_3_B6_a
                    Case 7
                        OID_SalidaEqBandwidth = DSP_EQO8_3_B7_a
                    Case Else
                        OID_SalidaEqBandwidth = ""
                End Select
            Case 4
                Select Case Y
                    Case 1
                        OID_SalidaEqBandwidth = DSP_EQO8_4_B1_a
                    Case 2
                        OID_SalidaEqBandwidth = DSP_EQO8_4_B2_a
                    Case 3
                        OID_SalidaEqBandwidth = DSP_EQO8_4_B3_a
                    Case 4
                        OID_SalidaEqBandwidth = DSP_EQO8_4_B4_a
                    Case 5
                        OID_SalidaEqBandwidth = DSP_EQO8_4_B5_a
                    Case 6
                        OID_SalidaEqBandwidth = DSP_EQO8_4_B6_a
                    Case 7
                        OID_SalidaEqBandwidth = DSP_EQO8_4_B7_a
                    Case Else
                        OID_SalidaEqBandwidth = ""
                End Select
            Case 5
                Select Case Y
                    Case 1
                        OID_SalidaEqBandwidth = DSP_EQO8_5_B1_a
                    Case 2
                        OID_SalidaEqBandwidth = DSP_EQO8_5_B2_a
                    Case 3
                        OID_SalidaEqBandwidth = DSP_EQO8_5_B3_a
                    Case 4
                        OID_SalidaEqBandwidth = DSP_EQO8_5_B4_a
                    Case 5
                        OID_SalidaEqBandwidth = DSP_EQO8_5_B5_a
                    Case 6
                        OID_SalidaEqBandwidth = DSP_EQO8_5_B6_a
                    Case 7
                        OID_SalidaEqBandwidth = DSP_EQO8_5_B7_a
                    Case Else
                        OID_SalidaEqBandwidth = ""
                End Select
            Case 6
                Select Case Y
                    Case 1
                        OID_SalidaEqBandwidth = DSP_EQO8_6_B1_a
                    Case 2
                        OID_SalidaEqBandwidth = DSP_EQO8_6_B2_a
                    Case 3
                        OID_SalidaEqBandwidth = DSP_EQO8_6_B3_a
                    Case 4
                        OID_SalidaEqBandwidth = DSP_EQO8_6_B4_a
                    Case 5
                        OID_SalidaEqBandwidth = DSP_EQO8_6_B5_a
                    Case 6
                        OID_SalidaEqBandwidth = DSP_EQO8_6_B6_a
                    Case 7
                        OID_SalidaEqBandwidth = DSP_EQO8_6_B7_a
                    Case Else
                        OID_SalidaEqBandwidth = ""
                End Select
            Case 7
                Select Case Y
                    Case 1
                        OID_SalidaEqBandwidth = DSP_EQO8_7_B1_a
                    Case 2
                        OID_SalidaEqBandwidth = DSP_EQO8_7_B2_a
                    Case 3
                        OID_SalidaEqBandwidth = DSP_EQO8_7_B3_a
                    Case 4
                        OID_SalidaEqBandwidth = DSP_EQO8_7_B4_a
                    Case 5
                        OID_SalidaEqBandwidth = DSP_EQO8_7_B5_a
                    Case 6
                        OID_SalidaEqBandwidth = DSP_EQO8_7_B6_a
                    Case 7
                        OID_SalidaEqBandwidth = DSP_EQO8_7_B7_a
                    Case Else
                        OID_SalidaEqBandwidth = ""
                End Select
            Case 8
                Select Case Y
                    Case 1
                        OID_SalidaEqBandwidth = DSP_EQO8_8_B1_a
                    Case 2
                        OID_SalidaEqBandwidth = DSP_EQO8_8_B2_a
                    Case 3
                        OID_SalidaEqBandwidth = DSP_EQO8_8_B3_a
                    Case 4
                        OID_SalidaEqBandwidth = DSP_EQO8_8_B4_a
                    Case 5
                        OID_SalidaEqBandwidth = DSP_EQO8_8_B5_a
                    Case 6
                        OID_SalidaEqBandwidth = DSP_EQO8_8_B6_a
                    Case 7
                        OID_SalidaEqBandwidth = DSP_EQO8_8_B7_a
                    Case Else
                        OID_SalidaEqBandwidth = ""
                End Select
            Case Else
                OID_SalidaEqBandwidth = ""
        End Select
    End Function

    ''' <summary>
    ''' X picks mixer 1–4 and Y input 1–16. Each mixer has only an output1 send, so there is no
    ''' output index.
    ''' </summary>
    Public Function OID_Mixer_Gain(ByVal X As Integer, ByVal Y As Integer) As String
        ' (1, 1) gives 761EF and (2, 10) gives 761E6. X = 5 gives an empty string for any Y.
        Select Case X
            Case 1
                Select Case Y
                    Case 1
                        OID_Mixer_Gain = DSP_MXI16O4_1_input1output1send
                    Case 2
                        OID_Mixer_Gain = DSP_MXI16O4_1_input2output1send
                    Case 3
                        OID_Mixer_Gain = DSP_MXI16O4_1_input3output1send
                    Case 4
                        OID_Mixer_Gain = DSP_MXI16O4_1_input4output1send
                    Case 5
                        OID_Mixer_Gain = DSP_MXI16O4_1_input5output1send
                    Case 6
                        OID_Mixer_Gain = DSP_MXI16O4_1_input6output1send
                    Case 7
                        OID_Mixer_Gain = DSP_MXI16O4_1_input7output1send
                    Case 8
                        OID_Mixer_Gain = DSP_MXI16O4_1_input8output1send
                    Case 9
                        OID_Mixer_Gain = DSP_MXI16O4_1_input9output1send
                    Case 10
                        OID_Mixer_Gain = DSP_MXI16O4_1_input10output1send
                    Case 11
                        OID_Mixer_Gain = DSP_MXI16O4_1_input11output1send
                    Case 12
                        OID_Mixer_Gain = DSP_MXI16O4_1_input12output1send
                    Case 13
                        OID_Mixer_Gain = DSP_MXI16O4_1_input13output1send
                    Case 14
                        OID_Mixer_Gain = DSP_MXI16O4_1_input14output1send
                    Case 15
                        OID_Mixer_Gain = DSP_MXI16O4_1_input15output1send
                    Case 16
                        OID_Mixer_Gain = DSP_MXI16O4_1_input16output1send
                    Case Else
                        OID_Mixer_Gain = ""
                End Select
            Case 2
                Select Case Y
                    Case 1
                        OID_Mixer_Gain = DSP_MXI16O4_2_input1output1send
                    Case 2
                        OID_Mixer_Gain = DSP_MXI16O4_2_input2output1send
                    Case 3
                        OID_Mixer_Gain = DSP_MXI16O4_2_input3output1send
                    Case 4
                        OID_Mixer_Gain = DSP_MXI16O4_2_input4output1send
                    Case 5
                        OID_Mixer_Gain = DSP_MXI16O4_2_input5output1send
                    Case 6
                        OID_Mixer_Gain = DSP_MXI16O4_2_input6output1send
                    Case 7
                        OID_Mixer_Gain = DSP_MXI16O4_2_input7output1send
                    Case 8
                        OID_Mixer_Gain = DSP_MXI16O4_2_input8output1send
                    Case 9
                        OID_Mixer_Gain = DSP_MXI16O4_2_input9output1send
                    Case 10
                        OID_Mixer_Gain = DSP_MXI16O4_2_input10output1send
                    Case 11
                        OID_Mixer_Gain = DSP_MXI16O4_2_input11output1send
                    Case 12
                        OID_Mixer_Gain = DSP_MXI16O4_2_input12output1send
                    Case 13
                        OID_Mixer_Gain = DSP_MXI16O4_2_input13output1send
                    Case 14
                        OID_Mixer_Gain = DSP_MXI16O4_2_input14output1send
                    Case 15
                        OID_Mixer_Gain = DSP_MXI16O4_2_input15output1send
                    Case 16
                        OID_Mixer_Gain = DSP_MXI16O4_2_input16output1send
                    Case Else
                        OID_Mixer_Gain = ""
                End Select
            Case 3
                Select Case Y
                    Case 1
                        OID_Mixer_Gain = DSP_MXI16O4_3_input1output1send
                    Case 2
                        OID_Mixer_Gain = DSP_MXI16O4_3_input2output1send
                    Case 3
                        OID_Mixer_Gain = DSP_MXI16O4_3_input3output1send
                    Case 4
                        OID_Mixer_Gain = DSP_MXI16O4_3_input4output1send
                    Case 5
                        OID_Mixer_Gain = DSP_MXI16O4_3_input5output1send
                    Case 6
                        OID_Mixer_Gain = DSP_MXI16O4_3_input6output1send
                    Case 7
                        OID_Mixer_Gain = DSP_MXI16O4_3_input7output1send
                    Case 8
                        OID_Mixer_Gain = DSP_MXI16O4_3_input8output1send
                    Case 9
                        OID_Mixer_Gain = DSP_MXI16O4_3_input9output1send
                    Case 10
                        OID_Mixer_Gain = DSP_MXI16O4_3_input10output1send
                    Case 11
                        OID_Mixer_Gain = DSP_MXI16O4_3_input11output1send
                    Case 12
                        OID_Mixer_Gain = DSP_MXI16O4_3_input12output1send
                    Case 13
                        OID_Mixer_Gain = DSP_MXI16O4_3_input13output1send
                    Case 14
                        OID_Mixer_Gain = DSP_MXI16O4_3_input14output1send
                    Case 15
                        OID_Mixer_Gain = DSP_MXI16O4_3_input15output1send
                    Case 16
                        OID_Mixer_Gain = DSP_MXI16O4_3_input16output1send
                    Case Else
                        OID_Mixer_Gain = ""
                End Select
            Case 4
                Select Case Y
                    Case 1
                        OID_Mixer_Gain = DSP_MXI16O4_4_input1output1send
                    Case 2
                        OID_Mixer_Gain = DSP_MXI16O4_4_input2output1send
                    Case 3
                        OID_Mixer_Gain = DSP_MXI16O4_4_input3output1send
                    Case 4
                        OID_Mixer_Gain = DSP_MXI16O4_4_input4output1send
                    Case 5
                        OID_Mixer_Gain = DSP_MXI16O4_4_input5output1send
                    Case 6
                        OID_Mixer_Gain = DSP_MXI16O4_4_input6output1send
                    Case 7
                        OID_Mixer_Gain = DSP_MXI16O4_4_input7output1send
                    Case 8
                        OID_Mixer_Gain = DSP_MXI16O4_4_input8output1send
                    Case 9
                        OID_Mixer_Gain = DSP_MXI16O4_4_input9output1send
                    Case 10
                        OID_Mixer_Gain = DSP_MXI16O4_4_input10output1send
                    Case 11
                        OID_Mixer_Gain = DSP_MXI16O4_4_input11output1send
                    Case 12
                        OID_Mixer_Gain = DSP_MXI16O4_4_input12output1send
                    Case 13
                        OID_Mixer_Gain = DSP_MXI16O4_4_input13output1send
                    Case 14
                        OID_Mixer_Gain = DSP_MXI16O4_4_input14output1send
                    Case 15
                        OID_Mixer_Gain = DSP_MXI16O4_4_input15output1send
                    Case 16
                        OID_Mixer_Gain = DSP_MXI16O4_4_input16output1send
                    Case Else
                        OID_Mixer_Gain = ""
                End Select
            Case Else
                OID_Mixer_Gain = ""
        End Select
    End Function

    ''' <summary>
    ''' Takes no argument. It returns the pink-noise gain address, 76112.
    ''' </summary>
    Public Function OID_Pink_Noise() As String
        OID_Pink_Noise = DSP_PN_gain
    End Function

    ''' <summary>
    ''' Returns the white-noise gain address, 76110.
    ''' </summary>
    Public Function OID_White_Noise() As String
        OID_White_Noise = DSP_WN_gain
    End Function

    ''' <summary>
    ''' X 1–8 picks delay1 of DLO8_X; each block has a single tap.
    ''' </summary>
    Public Function OID_Delay_Delay(ByVal X As Integer) As String
        ' X = 1 gives 763F2 and X = 8 gives 763D6.
        Select Case X
            Case 1
                OID_Delay_Delay = DSP_DLO8_1_delay1
            Case 2
                OID_Delay_Delay = DSP_DLO8_2_delay1
            Case 3
                OID_Delay_Delay = DSP_DLO8_3_delay1
            Case 4
                OID_Delay_Delay = DSP_DLO8_4_delay1
            Case 5
                OID_Delay_Delay = DSP_DLO8_5_delay1
            Case 6
                OID_Delay_Delay = DSP_DLO8_6_delay1
            Case 7
                OID_Delay_Delay = DSP_DLO8_7_delay1
            Case 8
                OID_Delay_Delay = DSP_DLO8_8_delay1
            Case Else
                OID_Delay_Delay = ""
        End Select
    End Function

    ''' <summary>
    ''' X = 3 gives 763EB: delay1 + 1 of the same block.
    ''' </summary>
    Public Function OID_Delay_Gain(ByVal X As Integer) As String
        Select Case X
            Case 1
                OID_Delay_Gain = DSP_DLO8_1_delaygain1
            Case 2
                OID_Delay_Gain = DSP_DLO8_2_delaygain1
            Case 3
                OID_Delay_Gain = DSP_DLO8_3_delaygain1
            Case 4
                OID_Delay_Gain = DSP_DLO8_4_delaygain1
            Case 5
                OID_Delay_Gain = DSP_DLO8_5_delaygain1
            Case 6
                OID_Delay_Gain = DSP_DLO8_6_delaygain1
            Case 7
                OID_Delay_Gain = DSP_DLO8_7_delaygain1
            Case 8
                OID_Delay_Gain = DSP_DLO8_8_delaygain1
            Case Else
                OID_Delay_Gain = ""
        End Select
    End Function

    ''' <summary>
    ''' Returns 76014, the SNG gain.
    ''' </summary>
    Public Function OID_GananciaTono() As String
        OID_GananciaTono = DSP_TNO8_SNG_gain
    End Function

    ''' <summary>
    ''' Returns 76013, the SNG omega.
    ''' </summary>
    Public Function OID_FrecuenciaTono() As String
        OID_FrecuenciaTono = DSP_TNO8_SNG_omega
    End Function

    ''' <summary>
    ''' Converts a value to dB against 2^29: 20·log10(|B|/2^29). 2^29 gives 0 and 2^30 gives 6.02,
    ''' so aLevelTono(aPV(x)) ≈ x. The result is not rounded, and with no declared return type it
    ''' comes back as an Object.
    ''' </summary>
    Public Function aLevelTono(ByVal B As Double)
        ' Only exact zero takes this branch. B = 1 gives 20·log10(2^−29) ≈ −174.6, below the −100
        ' returned for zero.
        If B = 0 Then
            ' MIN_DECIBELIOS is an Integer, so the Object returned here holds an Integer, while
            ' the other branch returns a Double.
            aLevelTono = MIN_DECIBELIOS
        Else
            ' The sign is dropped, so B and −B read the same level. Zero is handled above because
            ' Log10(0) is negative infinity.
            If B < 0 Then
                ' After this step B is positive, so Log10 below is defined.
                B = -B
            End If
            ' 29·log10(2) = 8.7298. B = 53687091, the value of aPV(−20), gives about −20.0000.
            aLevelTono = 20 * (Math.Log10((B)) - 29 * Math.Log10(2))
        End If
    End Function

    ''' <summary>
    ''' Encodes level T as −(10^((T − 20)/20)/16)·2^31, so the result is negative, or 0 once rounded
    ''' for very low T. T = 20 gives −134217728 (−2^27). The magnitude reaches 2^31 at T ≈ 44.08;
    ''' above that the Integer return overflows. aLevelTonoMaster is the inverse.
    ''' </summary>
    Public Function aLevelTonoMasterPuntoFijo(ByVal T As Double) As Integer
        ' Math.Round returns a Double, and assigning it to the Integer return converts it
        ' implicitly, throwing OverflowException past Integer.MinValue. T = 0 gives −0.1/16·2^31 =
        ' −13421772.8, stored as −13421773.
        aLevelTonoMasterPuntoFijo = Math.Round((-(10 ^ ((T - 20) / 20)) / 16) * (2 ^ 31))
    End Function

    ''' <summary>
    ''' Inverse of aLevelTonoMasterPuntoFijo: the −16 cancels that function's sign and its /16.
    ''' −134217728 gives 20. Zero maps to −100. A positive B makes the Log10 argument negative, and
    ''' the result is NaN.
    ''' </summary>
    Public Function aLevelTonoMaster(ByVal B As Double) As Double
        ' Only exact zero is treated as silence.
        If B <> 0 Then
            ' B = −13421773 gives −16B/2^31 ≈ 0.1, Log10 = −1, and 20 − 20 = 0.
            aLevelTonoMaster = 20 + 20 * Math.Log10(-16 * B / (2 ^ 31))
        Else
            aLevelTonoMaster = -100
        End If
    End Function
    ''' <summary>
    ''' Encodes a tone frequency linearly: round(2T/48000·2^31), which equals round(T/48000·2^32).
    ''' 1000 gives 89478485. There is no cosine here, so this encoding and aFreqPuntoFijo are not
    ''' interchangeable.
    ''' </summary>
    Public Function aFreqTonoPuntoFijo(ByVal T As Double) As Double
        ' T = 12000 gives exactly 2^30 = 1073741824, and T = 24000 gives 2^31. The Double return
        ' holds values at or above 2^31 without overflow.
        aFreqTonoPuntoFijo = Math.Round(((2 * T) / 48000) * (2 ^ 31))
    End Function

    ''' <summary>
    ''' Inverse of aFreqTonoPuntoFijo: 89478485 gives 999.9999…, so the result is fractional unless
    ''' the caller rounds it. It has no declared return type, so it returns the Double as an Object.
    ''' </summary>
    Public Function aFreqTono(ByVal B As Double)
        ' Dividing by 2^32 matches the encoder's 2T·2^31 scale. 1073741824 gives exactly 12000.
        aFreqTono = (48000 * B) / (2 ^ 32)
    End Function

    ''' <summary>
    ''' Encodes dB as a linear value with 0 dB = 2^29: 0 gives 536870912 and −20 gives 53687091. The
    ''' value passes 2^31 at about +12.04 dB. adB2 decodes to whole dB and aLevelTono decodes
    ''' unrounded.
    ''' </summary>
    Public Function aPV(ByVal x As Double) As Double
        ' x = 6 gives about 1.0712e9. x = −100 gives 5369, so the −100 floor is not encoded as 0.
        aPV = Math.Round(10 ^ (x / 20) * (2 ^ 29))
    End Function

    ''' <summary>
    ''' Same dB scale as adB2, then shifted by 82 and halved, so one step is 2 dB. 0 dB gives 41,
    ''' −82 dB gives 0 and +6 dB gives 44. An exact −1 dB gives 40.5, which rounds to even, 40. T =
    ''' 0 returns −100 without the shift, outside the stepped scale.
    ''' </summary>
    Public Function adB(ByVal T As Double) As Double
        ' Only exact zero gives −100. T = 1 gives SRC ≈ −174.6 and (−174.6 + 82)/2 = −46.3, so
        ' −46. Small values land between −100 and 0.
        If T = 0 Then
            adB = -100
        Else
            Dim SRC As Double
            ' The same unrounded dB value adB2 computes before its rounding.
            SRC = 20 * (Math.Log10(T) - 29 * Math.Log10(2))
            ' SRC = −20 gives (−20 + 82)/2 = 31.
            adB = Math.Round(((SRC + 82) / 2))
        End If
    End Function

    ''' <summary>
    ''' 20·log10(T/2^29) rounded to whole dB, so adB2(aPV(x)) = x for whole x. Math.Round sends
    ''' exact halves to the even number. T = 0 returns −100. Negative T gives NaN, because Log10 of
    ''' a negative number is NaN.
    ''' </summary>
    Public Function adB2(ByVal T As Double) As Double
        ' Exact zero gives −100.
        If T = 0 Then
            adB2 = -100
        Else
            ' 53687091 gives −20.0000 and so −20. T = 1 gives −175.
            adB2 = Math.Round(20 * (Math.Log10(T) - 29 * Math.Log10(2)))
        End If
    End Function

    ''' <summary>
    ''' Reduces to round(20·log10(T) − 142.907). The constant part 20 + 3.0103 + 24.0824 is 47.093,
    ''' and 190 is subtracted from it. T = 2^31 gives 186.64 − 142.91 = 43.73, so 44. T = 0 returns
    ''' −100.
    ''' </summary>
    Public Function adB3(ByVal T As Double) As Double
        ' Exact zero gives −100.
        If T = 0 Then
            adB3 = -100
        Else
            Dim SRC As Double
            ' T = 134217728 (2^27) gives 162.556 + 47.093 = 209.649 before the subtraction.
            SRC = 20 + 10 * Math.Log10(2) + 20 * Math.Log10(16) + 20 * Math.Log10(T)
            ' 209.649 − 190 = 19.65, which rounds to 20.
            adB3 = Math.Round((SRC - 190))
        End If

    End Function

    ''' <summary>
    ''' Encodes ratio T as (1/T − 1)·2^31. T = 1 gives 0, 2 gives −1073741824 and 4 gives
    ''' −1610612736; large T approaches −2^31. T must be at least 1 to keep the value in [−2^31, 0].
    ''' T = 0 gives infinity.
    ''' </summary>
    Public Function aRatioPuntoFijo(ByVal T As Double) As Double
        ' CDbl makes no change here because T is already Double. A ratio between 0 and 1 gives a
        ' positive result: T = 0.5 gives +2^31. A negative T gives a magnitude beyond 2^31.
        aRatioPuntoFijo = Math.Round(((-1 + 1 / CDbl(T)) * (2 ^ 31)))
    End Function
    ''' <summary>
    ''' Encodes time T as (1 − e^(−1/(3T)))·2^31. T = 1 gives about 6.087e8, and larger T gives
    ''' smaller values, tending to 0. T = 0 makes the exponent −∞ and the result exactly 2^31.
    ''' aAttack is the inverse.
    ''' </summary>
    Public Function aAttackPuntoFijo(ByVal T As Double) As Double
        ' T = 10 gives 1 − e^(−1/30) = 0.032784, about 7.04e7. A negative T makes the exponential
        ' exceed 1, and the result is negative.
        aAttackPuntoFijo = Math.Round(((1 - Math.Exp(-1 / (T * 3))) * (2 ^ 31)))
    End Function
    ''' <summary>
    ''' Same formula as aAttackPuntoFijo, so aAttack also decodes values made here. Changing either
    ''' formula means changing aAttack to match both.
    ''' </summary>
    Public Function aReleasePuntoFijo(ByVal T As Double) As Double
        ' T = 0.1 gives 1 − e^(−3.333) ≈ 0.9643, about 2.071e9. aAttack decodes this back to 0.1,
        ' which the Integer return turns into 0.
        aReleasePuntoFijo = Math.Round(((1 - Math.Exp(-1 / (T * 3))) * (2 ^ 31)))
    End Function
    ''' <summary>
    ''' Scales by 2^23: T = 6 gives 50331648. Only |T| below 256 keeps the value inside ±2^31.
    ''' aSoftKnee divides back and keeps whole units only, so fractions are lost on the round trip.
    ''' </summary>
    Public Function aSoftKneePuntoFijo(ByVal T As Double) As Double
        ' T = 0.5 gives 4194304. aSoftKnee rounds 0.5 to the even number 0, so the half unit is
        ' lost.
        aSoftKneePuntoFijo = Math.Round(((T) * (2 ^ 23)))
    End Function
    ''' <summary>
    ''' Same 2^23 scale as the soft knee: T = −20 gives −167772160. aThresHold reverses it to a
    ''' whole number, so −20.4 comes back as −20.
    ''' </summary>
    Public Function aThresHoldPuntoFijo(ByVal T As Double) As Double
        ' T = −20.4 gives −171127603, and aThresHold returns −20 for it.
        aThresHoldPuntoFijo = Math.Round(T * (2 ^ 23))
    End Function
    ''' <summary>
    ''' 20·log10(T/2^31) rounded to whole dB: 2^31 gives 0 and 2^30 gives −6. The reference here is
    ''' 2^31, not the 2^29 of adB2 and aPV. T = 0 returns negative infinity.
    ''' </summary>
    Public Function aReduction(ByVal T As Double) As Double
        ' The return type is Double, unlike the Integer decoders around it, so a NaN from negative
        ' T or the infinity from zero is returned as is instead of throwing on conversion.
        aReduction = Math.Round(20 * (Math.Log10(T) - 31 * Math.Log10(2)))
    End Function
    ''' <summary>
    ''' Inverse of aRatioPuntoFijo: 2^31/(B + 2^31) gives 2 for −1073741824 and 4 for −1610612736,
    ''' rounded to a whole ratio. B = −2^31 divides by zero, and the infinite result overflows the
    ''' Integer return. Values near it give very large ratios.
    ''' </summary>
    Public Function aRatio(ByVal T As Double) As Integer
        ' 0 gives 1. A positive B gives a quotient below 1: B = 2^31 gives 0.5, which rounds to
        ' even, 0.
        aRatio = Math.Round(((2 ^ 31 / (CDbl(T) + 2 ^ 31))))
    End Function
    ''' <summary>
    ''' Divides in Double before the Integer return, so register values up to ±2^31 do not overflow
    ''' here. −167772160 gives −20.
    ''' </summary>
    Public Function aThresHold(ByVal T As Double) As Integer
        ' −171127603 gives −20.4, which rounds to −20.
        aThresHold = Math.Round(T / (2 ^ 23))
    End Function

    ''' <summary>
    ''' Inverse: −(1/3)/ln(1 − B/2^31). 6.087e8 gives ln(0.7165) = −0.3333, so 1. B must lie in 0 to
    ''' 2^31; above 2^31 the Log argument is negative and the result is NaN.
    ''' </summary>
    Public Function aAttack(ByVal T As Double) As Integer
        ' B = 0 is returned directly because ln(1) = 0 would make the division infinite. B = 2^31
        ' needs no guard: ln(0) = −∞ makes the quotient 0.
        If T = 0 Then
            ' Zero is returned directly as 0.
            aAttack = 0
        Else
            ' A time of 0.5 encodes to about 1.045e9 and decodes to 0.5. The Integer return rounds
            ' that to 0, the same as B = 0, so times below one unit do not survive the round trip.
            aAttack = Math.Round(CDbl(-(1 / (3))) / Math.Log(1 - (CDbl(T) / (2 ^ 31))))
        End If
    End Function
    ''' <summary>
    ''' The same 2^23 scale as aThresHold, returned as Integer.
    ''' </summary>
    Public Function aSoftKnee(ByVal T As Double) As Integer
        ' 50331648 gives 6. Values beyond about ±2^31·2^23 would overflow the Integer, far outside
        ' register range.
        aSoftKnee = Math.Round(((T) / (2 ^ 23)))
    End Function
    ''' <summary>
    ''' Same formula as aLevelTonoMasterPuntoFijo, but it returns Double, so T above about 44.08
    ''' gives a value beyond −2^31 instead of overflowing. aLevelTonoMaster inverts this formula;
    ''' aLevelTono does not.
    ''' </summary>
    Public Function aLevelTonoPuntoFijo(ByVal T As Double) As Double
        ' T = 20 gives −134217728. T = 50 gives about −4.24e9, which the Double return holds.
        aLevelTonoPuntoFijo = Math.Round(((-(10 ^ ((T - 20) / 20)) / 16) * (2 ^ 31)))
    End Function
    ''' <summary>
    ''' Inverse of aFreqPuntoFijo through Acos, returning 0 to 24000. B must lie within ±2^31;
    ''' outside that Acos returns NaN and the conversion to the Integer return throws. The Integer
    ''' return rounds to whole hertz.
    ''' </summary>
    Public Function aFreq(ByVal B As Double) As Integer
        ' B = 2^31 gives 0, B = 0 gives 12000 and B = −2^31 gives 24000. The Double expression
        ' becomes an Integer on assignment, rounding to nearest.
        aFreq = (((1 / (2 * Math.PI)) * 48000) * (Math.Acos((B) / (2 ^ 31))))
    End Function
    ''' <summary>
    ''' Inverse of aBndwPuntoFijo: from register value A and the band's Gain and Freq it returns the
    ''' bandwidth in thousandths. Gain and Freq must be the values A was encoded with, or the result
    ''' drifts. Freq = 0 or 24000 makes Sin(omega) zero and the divisions below become infinite.
    ''' </summary>
    Public Function aBndw(ByVal A As Double, ByVal Gain As Double, ByVal Freq As Double) As Integer
        Dim BndW As Double
        Dim omega As Double
        ' Freq = 12000 gives omega = π/2, the same angle the encoder uses.
        omega = ((2 * Math.PI) * Freq) / 48000
        Dim Gn As Double
        Dim alfa As Double
        Dim B1 As Double
        Dim Q As Double
        ' The same sin ω as the encoder's Sin(Omega). At 12000 it is 1.
        B1 = Math.Sin(omega)

        ' Mirrors the cut-only scaling of the encoder: dividing by Gn removes the factor it
        ' multiplied in. (2^31 + A)/(2^31 − A) reverses (2a − s)/(2a + s). A must stay strictly
        ' inside ±2^31 or the ratio is infinite or zero.
        If Gain < 0 Then
            ' Gain = −6 gives Gn ≈ 0.501, the factor the encoder multiplied into A.
            Gn = 10 ^ (Gain / 20)
            ' With L = A/2^31 the encoder's L = (2K − s)/(2K + s) gives (1 + L)/(1 − L) = 2K/s, so
            ' alfa comes out equal to the encoder's Ko after dividing by Gn.
            alfa = (B1 / (2 * Gn)) * (((2 ^ 31) + A) / ((2 ^ 31) - A))
        Else
            ' For a boost or 0 dB, alfa equals Ko directly. At 12000 Hz and bandwidth 1000, A ≈
            ' 0.3373·2^31 gives alfa = 0.5 × 2.01798 = 1.00899.
            alfa = (B1 / 2) * (((2 ^ 31) + A) / ((2 ^ 31) - A))
        End If

        ' In the worked case Cot(π/2) is about 6e-17, so the first Atan is about 0 and omegaGrande
        ' = Atan(2.01798) = 1.11072, the encoder's Alfa.
        Dim omegaGrande As Double
        ' Recovers the angle aBndwPuntoFijo called Alfa from alfa and omega. It goes through Cot,
        ' so omega must not be 0.
        omegaGrande = (-Math.Atan((2 ^ 1) * alfa * Cot(omega) / Math.Sqrt(4 * (alfa ^ 2) + 1))) + Math.Atan((2 ^ 1) * alfa / Math.Sin(omega))

        ' Solves Alfa = omega·(√(4Q² + 1) − 1)/(2Q) for Q. omegaGrande equal to omega would divide
        ' by zero.
        Q = (omegaGrande * omega) / ((omega ^ 2) - (omegaGrande ^ 2))

        ' Continuing the example, Q = (1.11072 × 1.5708)/(2.4674 − 1.2337) = 1.41421.
        Dim Phi As Double
        ' Picks the root of Q = Phi/(Phi² − 1) that keeps Phi positive, so Log10 below is defined.
        ' For Q > 0 this gives Phi > 1 and a positive bandwidth. Q = 1.41421 gives Phi = (1 +
        ' 3)/2.82843 = 1.41421.
        If Q < 0 Then
            ' For Q < 0 both the numerator and 2Q are negative, so Phi stays positive but below 1.
            ' Q = −1.41421 gives Phi = −2/−2.82843 = 0.7071, and a bandwidth of −1000.
            Phi = (1 - Math.Sqrt(1 + 4 * (Q ^ 2))) / (2 * Q)
        Else
            ' Worked case: (1 + √9)/(2 × 1.41421) = 1.41421, which yields 1000.
            Phi = (1 + Math.Sqrt(1 + 4 * (Q ^ 2))) / (2 * Q)
        End If

        ' Phi = 2^(N/2), so N = 2·log2(Phi). Phi = 1.41421 gives N = 1 and a return of 1000.
        BndW = 2 * (Math.Log10(Phi) / Math.Log10(2))
        ' The Integer return rounds BndW·1000 to the nearest whole thousandth, halves to even,
        ' rather than truncating.
        aBndw = BndW * 1000
    End Function

    ''' <summary>
    ''' Encodes a bandwidth, given in thousandths, into the register value for an EQ band at Freq
    ''' with Gain. aBndw is the inverse, but its parameters are (A, Gain, Freq), not (BndW, Freq,
    ''' Gain). Both are Double, so swapping Freq and Gain at a call site compiles without warning.
    ''' </summary>
    Public Function aBndwPuntoFijo(ByVal BndW As Double, ByVal Freq As Double, ByVal Gain As Double) As Double
        ' Holds the encoded ratio before and after scaling by 2^31.
        Dim L2 As Double
        ' BndW = 1000 becomes 1 here. Zero is not allowed: Pot would be 1 and the next line would
        ' divide by zero.
        BndW = BndW / 1000

        Dim Omega As Double
        Dim Alfa As Double
        Dim A As Double
        Dim Ko As Double
        Dim Gn As Double
        Dim Pot As Double
        Dim Q As Double

        ' Q = 2^(N/2) / (2^N − 1), the usual Q for a bandwidth of N octaves. N = 1 gives Pot =
        ' 1.41421 and Q = 1.41421. N = 2 gives Pot = 2 and Q = 0.6667.
        Pot = 2 ^ (BndW / 2)
        ' A negative BndW makes Pot below 1 and Q negative. −1000 gives Pot = 0.7071 and Q =
        ' −1.41421, which aBndw maps back to −1000.
        Q = Pot / (Pot * Pot - 1)

        ' Frequency is normalised by 48000, the same divisor every frequency conversion in this
        ' module uses. Freq must lie strictly between 0 and 24000. At Freq = 0 both Alfa and the
        ' denominator of Ko become 0, and Ko is NaN.
        Omega = ((2 * Math.PI) * Freq) / 48000
        ' aBndw recovers this angle as omegaGrande and solves this same relation back for Q, so
        ' the two formulas must change together.
        Alfa = ((Omega) * (Math.Sqrt(4 * Q * Q + 1) - 1)) / (Q + Q)

        ' Ko is positive whenever Freq is in range and BndW > 0, because Alfa is then smaller than
        ' Omega and Cos(Alfa) exceeds Cos(Omega).
        Ko = Math.Sin(Alfa) * Math.Sin(Omega) / (2 * (Math.Cos(Alfa) - Math.Cos(Omega)))

        ' Only a cut (Gain < 0) scales A; a boost or 0 dB uses Ko unchanged. aBndw makes the same
        ' split, so the decoder must get a Gain with the same sign. Gain = −6 gives Gn ≈ 0.501,
        ' about halving A.
        If Gain < 0 Then
            ' Gain exactly 0 takes the other branch, as in aBndw.
            Gn = 10 ^ (Gain / 20)
            ' Gain = −6 gives A ≈ 0.501·Ko.
            A = Ko * Gn
        Else
            ' Worked case at 12000 Hz, 1000, 0 dB: Alfa = 1.11072 and Ko = Tan(Alfa)/2 = 1.00899,
            ' because Sin(Omega) = 1 and Cos(Omega) ≈ 0.
            A = Ko
        End If

        ' For positive A, (2A − sin ω)/(2A + sin ω) lies in (−1, 1), so the scaled value stays
        ' inside ±2^31. aBndw undoes it with (sin ω / 2)·(1 + L)/(1 − L).
        L2 = (2 * A - Math.Sin(Omega)) / (2 * A + Math.Sin(Omega))
        ' In the worked case L2 = (2.01798 − 1)/(2.01798 + 1) = 0.3373, roughly 7.24e8 after
        ' scaling.
        L2 = L2 * (2 ^ 31)
        ' Math.Round returns a Double, and the return stays Double.
        aBndwPuntoFijo = Math.Round(L2)
    End Function

    ''' <summary>
    ''' Encodes frequency T as round(cos(2πT/48000)·2^31). 1000 gives about 2.1291e9. 0 gives
    ''' exactly 2^31, one above Integer.MaxValue, so the Double return matters. Cosine is symmetric,
    ''' so frequencies above 24000 fold back onto lower ones and aFreq cannot recover them.
    ''' </summary>
    Public Function aFreqPuntoFijo(ByVal T As Double) As Double
        ' T = 12000 gives cos(π/2), about 6e-17, which rounds to 0. T = 24000 gives −2^31.
        aFreqPuntoFijo = Math.Round(Math.Cos(((2 * Math.PI) * CDbl(T)) / 48000) * (2 ^ 31))
    End Function

    ''' <summary>
    ''' 1/tan: X = 0 gives infinity and X = π/2 gives nearly 0. aBndw passes omega, so the same Freq
    ''' bounds apply.
    ''' </summary>
    Public Function Cot(ByVal X As Double) As Double
        ' Math.Tan of π/2 in floating point is large but finite, so Cot(π/2) is tiny rather than
        ' exactly 0.
        Cot = 1 / Math.Tan(X)
    End Function
    ''' <summary>
    ''' Only T exactly equal to −100 maps to 0; any other value, such as −100.5, gives a small
    ''' non-zero level. The 23.0103 offset must be identical in aPinkNoise or values will not
    ''' round-trip. T = 23.0103 gives 2^27 = 134217728.
    ''' </summary>
    Public Function aPinkNoisePuntoFijo(ByVal T As Double) As Double
        ' The comparison is exact, so −100.5 is encoded. It gives about 90, which aPinkNoise
        ' decodes to −100.46, returned as −100, the same as the zero floor.
        If T <> -100 Then
            ' T = 0 gives 10^(−1.1505)/16·2^31, about 9.49e6.
            aPinkNoisePuntoFijo = Math.Round(((10 ^ ((T - 23.0103) / 20)) / 16) * (2 ^ 31))
        Else
            ' −100 is written as 0, which aPinkNoise maps back to MIN_DECIBELIOS.
            aPinkNoisePuntoFijo = 0
        End If
    End Function

    ''' <summary>
    ''' Inverse of aPinkNoisePuntoFijo: 20·log10(16T/2^31) plus the same offset. 134217728 gives
    ''' 23.0103, which the Integer return turns into 23. Zero returns MIN_DECIBELIOS. T must not be
    ''' negative, since Log10 would return NaN.
    ''' </summary>
    Public Function aPinkNoise(ByVal T As Double) As Integer
        If T <> 0 Then
            ' 16T/2^31 undoes the encoder's /16 and ·2^31. About 9.49e6 decodes to 0. The Integer
            ' return rounds the Double to the nearest whole number, with halves going to even.
            aPinkNoise = (20 * (Math.Log10(16 * T) - 31 * Math.Log10(2))) + 23.0103
        Else
            ' Zero returns −100 through MIN_DECIBELIOS, unlike adB and adB2, which write −100 as a
            ' literal.
            aPinkNoise = MIN_DECIBELIOS
        End If
    End Function

    ''' <summary>
    ''' Same structure as the pink-noise encoder with offset 18.2403, which must match aWhiteNoise.
    ''' T = 18.2403 gives 134217728, and only exactly −100 gives 0.
    ''' </summary>
    Public Function aWhiteNoisePuntoFijo(ByVal T As Double) As Double
        If T <> -100 Then
            ' T = 0 gives 10^(−0.912)/16·2^31, about 1.64e7.
            aWhiteNoisePuntoFijo = Math.Round(((10 ^ ((T - 18.2403) / 20)) / 16) * (2 ^ 31))
        Else
            ' As for pink noise, only exactly −100 is written as 0.
            aWhiteNoisePuntoFijo = 0
        End If
    End Function

    ''' <summary>
    ''' Inverse of aWhiteNoisePuntoFijo: 134217728 gives 18.2403, returned as 18. Zero returns
    ''' MIN_DECIBELIOS, and negative T is outside the Log10 domain.
    ''' </summary>
    Public Function aWhiteNoise(ByVal T As Double) As Integer
        If T <> 0 Then
            ' About 1.64e7 decodes to 0. A value of 1 gives about −168.4 after the offset,
            ' returned as −168, below the floor used for zero.
            aWhiteNoise = (20 * (Math.Log10(16 * T) - 31 * Math.Log10(2))) + 18.2403
        Else
            ' Zero returns MIN_DECIBELIOS, so a −100 written by aWhiteNoisePuntoFijo reads back as
            ' −100.
            aWhiteNoise = MIN_DECIBELIOS
        End If
    End Function
End Module
