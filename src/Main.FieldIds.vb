' Turns a field name string into a fixed Long code with one case-insensitive Select Case lookup,
' and returns 0 when the name is not in the table. The function keeps no state and has no side
' effects, so callers may use it at any time and in any order. Because it sits in a Partial
' Module, any code in the module's other files can call it by its bare name. Callers get codes
' only by passing the exact spelling of a key such as "baseline3cost" or "cv%", with case ignored,
' and must treat a return of 0 as "name not recognised".
Option Strict Off
Option Explicit On

Imports AddinExpress.MSO
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports OBTERELActCom64
Imports Microsoft.VisualBasic.Compatibility
Partial Module Main
    '''''''''''''''''''''''''''''''''''''''''''''UTILITY FUNCTIONS AND SUBS'''''''''''''''''''''''''''''

    Public Function Get_MSP_FIELDID(ByVal sMilesField As String) As Long

        ' Every Case label below is written in lowercase, so lowercasing the input first is what
        ' lets "ActualCost", "ACTUALCOST" and "actualcost" all match the same label. The parameter
        ' is ByVal, so reassigning it here leaves the caller's variable untouched. Nothing is
        ' trimmed or collapsed, so " cost" or "actual cost" will not match and will fall through
        ' to 0.
        sMilesField = LCase(sMilesField)

        ' Select Case tests the labels from the top and takes the first that equals the lowered
        ' name. A duplicate label added further down would therefore be shadowed by the earlier
        ' one. Any new label must be written in lowercase, or no input can ever reach it.
        Select Case sMilesField
            ' Worked trace: Get_MSP_FIELDID("ActualCost") lowers the name to "actualcost", matches
            ' this label, and returns 188743687. The labels are kept roughly in alphabetical order
            ' for lookup by eye, and that order has no effect on the result.
            Case "actualcost"
                Get_MSP_FIELDID = 188743687
            Case "actualduration"
                Get_MSP_FIELDID = 188743708
            Case "actualfinish"
                Get_MSP_FIELDID = 188743722
            Case "actualovertimecost"
                Get_MSP_FIELDID = 188743849
            Case "actualovertimework"
                Get_MSP_FIELDID = 188743844
            Case "actualstart"
                Get_MSP_FIELDID = 188743721
            Case "actualwork"
                Get_MSP_FIELDID = 188743682
            Case "acwp"
                Get_MSP_FIELDID = 188743800
            Case "assignmentdelay"
                Get_MSP_FIELDID = 188744046
            Case "assignmentunits"
                Get_MSP_FIELDID = 188744047
            ' The unnumbered "baseline" keys are separate entries from the numbered ones that
            ' follow and sit in a different numeric range. For example, "baselinecost" gives
            ' 188743686, while "baseline1cost" gives 188744164.
            Case "baselinecost"
                Get_MSP_FIELDID = 188743686
            ' The numbered baseline codes cannot be computed from the number in the name.
            ' Baseline1 to Baseline5 step by 11 (cost 188744164, 188744175, … 188744208), but
            ' Baseline6 jumps by 18 to 188744226, and the step of 11 then resumes up to 188744270.
            ' The same pattern holds for the start, finish, duration and work series, so every
            ' entry has to stay written out.
            Case "baseline1cost"
                Get_MSP_FIELDID = 188744164
            Case "baseline2cost"
                Get_MSP_FIELDID = 188744175
            Case "baseline3cost"
                Get_MSP_FIELDID = 188744186
            Case "baseline4cost"
                Get_MSP_FIELDID = 188744197
            Case "baseline5cost"
                Get_MSP_FIELDID = 188744208
            Case "baseline6cost"
                Get_MSP_FIELDID = 188744226
            Case "baseline7cost"
                Get_MSP_FIELDID = 188744237
            Case "baseline8cost"
                Get_MSP_FIELDID = 188744248
            Case "baseline9cost"
                Get_MSP_FIELDID = 188744259
            Case "baseline10cost"
                Get_MSP_FIELDID = 188744270
            ' Duration follows the same spacing as cost. For example, baseline5duration is
            ' 188744211 and baseline6duration is 188744229, an 18 gap, not 11.
            Case "baselineduration"
                Get_MSP_FIELDID = 188743707
            Case "baseline1duration"
                Get_MSP_FIELDID = 188744167
            Case "baseline2duration"
                Get_MSP_FIELDID = 188744178
            Case "baseline3duration"
                Get_MSP_FIELDID = 188744189
            Case "baseline4duration"
                Get_MSP_FIELDID = 188744200
            Case "baseline5duration"
                Get_MSP_FIELDID = 188744211
            Case "baseline6duration"
                Get_MSP_FIELDID = 188744229
            Case "baseline7duration"
                Get_MSP_FIELDID = 188744240
            Case "baseline8duration"
                Get_MSP_FIELDID = 188744251
            Case "baseline9duration"
                Get_MSP_FIELDID = 188744262
            Case "baseline10duration"
                Get_MSP_FIELDID = 188744273
            Case "baselinefinish"
                Get_MSP_FIELDID = 188743724
            Case "baseline1finish"
                Get_MSP_FIELDID = 188744163
            Case "baseline2finish"
                Get_MSP_FIELDID = 188744174
            Case "baseline3finish"
                Get_MSP_FIELDID = 188744185
            Case "baseline4finish"
                Get_MSP_FIELDID = 188744196
            Case "baseline5finish"
                Get_MSP_FIELDID = 188744207
            Case "baseline6finish"
                Get_MSP_FIELDID = 188744225
            Case "baseline7finish"
                Get_MSP_FIELDID = 188744236
            Case "baseline8finish"
                Get_MSP_FIELDID = 188744247
            Case "baseline9finish"
                Get_MSP_FIELDID = 188744258
            Case "baseline10finish"
                Get_MSP_FIELDID = 188744269
            Case "baselinestart"
                Get_MSP_FIELDID = 188743723
            Case "baseline1start"
                Get_MSP_FIELDID = 188744162
            Case "baseline2start"
                Get_MSP_FIELDID = 188744173
            Case "baseline3start"
                Get_MSP_FIELDID = 188744184
            Case "baseline4start"
                Get_MSP_FIELDID = 188744195
            Case "baseline5start"
                Get_MSP_FIELDID = 188744206
            Case "baseline6start"
                Get_MSP_FIELDID = 188744224
            Case "baseline7start"
                Get_MSP_FIELDID = 188744235
            Case "baseline8start"
                Get_MSP_FIELDID = 188744246
            Case "baseline9start"
                Get_MSP_FIELDID = 188744257
            Case "baseline10start"
                Get_MSP_FIELDID = 188744268
            Case "baselinework"
                Get_MSP_FIELDID = 188743681
            Case "baseline1work"
                Get_MSP_FIELDID = 188744165
            Case "baseline2work"
                Get_MSP_FIELDID = 188744176
            Case "baseline3work"
                Get_MSP_FIELDID = 188744187
            Case "baseline4work"
                Get_MSP_FIELDID = 188744198
            Case "baseline5work"
                Get_MSP_FIELDID = 188744209
            Case "baseline6work"
                Get_MSP_FIELDID = 188744227
            Case "baseline7work"
                Get_MSP_FIELDID = 188744238
            Case "baseline8work"
                Get_MSP_FIELDID = 188744249
            Case "baseline9work"
                Get_MSP_FIELDID = 188744260
            Case "baseline10work"
                Get_MSP_FIELDID = 188744271
            Case "bcwp"
                Get_MSP_FIELDID = 188743691
            Case "bcws"
                Get_MSP_FIELDID = 188743692
            Case "confirmed"
                Get_MSP_FIELDID = 188743790
            Case "constraintdate"
                Get_MSP_FIELDID = 188743698
            Case "constrainttype"
                Get_MSP_FIELDID = 188743697
            Case "contact"
                Get_MSP_FIELDID = 188743792
            Case "cost"
                Get_MSP_FIELDID = 188743685
            ' Cost1 to Cost3 are consecutive (188743786 to 188743788), but Cost4 jumps to
            ' 188743938. Cost4 to Cost10, Date1 to Date10, Duration4 to Duration10, Start6/Finish6
            ' to Start10/Finish10, Flag11 to Flag20, Number6 to Number20 and Text11 to Text30
            ' together fill one unbroken run from 188743938 to 188744016.
            Case "cost1"
                Get_MSP_FIELDID = 188743786
            Case "cost2"
                Get_MSP_FIELDID = 188743787
            Case "cost3"
                Get_MSP_FIELDID = 188743788
            Case "cost4"
                Get_MSP_FIELDID = 188743938
            Case "cost5"
                Get_MSP_FIELDID = 188743939
            Case "cost6"
                Get_MSP_FIELDID = 188743940
            Case "cost7"
                Get_MSP_FIELDID = 188743941
            Case "cost8"
                Get_MSP_FIELDID = 188743942
            Case "cost9"
                Get_MSP_FIELDID = 188743943
            Case "cost10"
                Get_MSP_FIELDID = 188743944
            Case "costvariance"
                Get_MSP_FIELDID = 188743689
            ' "cpi", "spi", "cv%", "sv%", "eac", "tcpi" and "status" map to the consecutive codes
            ' 188744217 to 188744223, even though alphabetical order scatters their labels through
            ' the table.
            Case "cpi"
                Get_MSP_FIELDID = 188744217
            Case "critical"
                Get_MSP_FIELDID = 188743699
            Case "cv"
                Get_MSP_FIELDID = 188743763
            ' The percent sign is part of the key, so a caller must pass "cv%" (or "CV%") exactly.
            ' A caller passing "cvpercent" gets 0.
            Case "cv%"
                Get_MSP_FIELDID = 188744219
            Case "date1"
                Get_MSP_FIELDID = 188743945
            Case "date2"
                Get_MSP_FIELDID = 188743946
            Case "date3"
                Get_MSP_FIELDID = 188743947
            Case "date4"
                Get_MSP_FIELDID = 188743948
            Case "date5"
                Get_MSP_FIELDID = 188743949
            Case "date6"
                Get_MSP_FIELDID = 188743950
            Case "date7"
                Get_MSP_FIELDID = 188743951
            Case "date8"
                Get_MSP_FIELDID = 188743952
            Case "date9"
                Get_MSP_FIELDID = 188743953
            Case "date10"
                Get_MSP_FIELDID = 188743954
            Case "deadline"
                Get_MSP_FIELDID = 188744117
            Case "duration"
                Get_MSP_FIELDID = 188743709
            ' As with cost, Duration1 to Duration3 are consecutive (188743783 to 188743785) and
            ' Duration4 starts the later run at 188743955.
            Case "duration1"
                Get_MSP_FIELDID = 188743783
            Case "duration2"
                Get_MSP_FIELDID = 188743784
            Case "duration3"
                Get_MSP_FIELDID = 188743785
            Case "duration4"
                Get_MSP_FIELDID = 188743955
            Case "duration5"
                Get_MSP_FIELDID = 188743956
            Case "duration6"
                Get_MSP_FIELDID = 188743957
            Case "duration7"
                Get_MSP_FIELDID = 188743958
            Case "duration8"
                Get_MSP_FIELDID = 188743959
            Case "duration9"
                Get_MSP_FIELDID = 188743960
            Case "duration10"
                Get_MSP_FIELDID = 188743961
            Case "durationvariance"
                Get_MSP_FIELDID = 188743710
            Case "eac"
                Get_MSP_FIELDID = 188744221
            Case "earlyfinish"
                Get_MSP_FIELDID = 188743718
            Case "earlystart"
                Get_MSP_FIELDID = 188743717
            Case "finish"
                Get_MSP_FIELDID = 188743716
            ' Finish1 to Finish5 step by 3 because they interleave with Text and Start. Text1,
            ' Start1 and Finish1 are 188743731, 188743732 and 188743733, then Text2, Start2 and
            ' Finish2 are 188743734 to 188743736, and so on. From Finish6 the step becomes 2,
            ' alternating with Start6 to Start10 (188743962 to 188743971).
            Case "finish1"
                Get_MSP_FIELDID = 188743733
            Case "finish2"
                Get_MSP_FIELDID = 188743736
            Case "finish3"
                Get_MSP_FIELDID = 188743739
            Case "finish4"
                Get_MSP_FIELDID = 188743742
            Case "finish5"
                Get_MSP_FIELDID = 188743745
            Case "finish6"
                Get_MSP_FIELDID = 188743963
            Case "finish7"
                Get_MSP_FIELDID = 188743965
            Case "finish8"
                Get_MSP_FIELDID = 188743967
            Case "finish9"
                Get_MSP_FIELDID = 188743969
            Case "finish10"
                Get_MSP_FIELDID = 188743971
            Case "finishslack"
                Get_MSP_FIELDID = 188744119
            Case "finishvariance"
                Get_MSP_FIELDID = 188743726
            Case "fixedcost"
                Get_MSP_FIELDID = 188743688
            Case "fixedcostaccrual"
                Get_MSP_FIELDID = 188743880
            ' Flag1 to Flag10 are contiguous (188743752 to 188743761). Flag11 to Flag20 continue
            ' at 188743972 to 188743981, so a key such as "flag11" cannot be found by adding to
            ' the Flag1 value.
            Case "flag1"
                Get_MSP_FIELDID = 188743752
            Case "flag2"
                Get_MSP_FIELDID = 188743753
            Case "flag3"
                Get_MSP_FIELDID = 188743754
            Case "flag4"
                Get_MSP_FIELDID = 188743755
            Case "flag5"
                Get_MSP_FIELDID = 188743756
            Case "flag6"
                Get_MSP_FIELDID = 188743757
            Case "flag7"
                Get_MSP_FIELDID = 188743758
            Case "flag8"
                Get_MSP_FIELDID = 188743759
            Case "flag9"
                Get_MSP_FIELDID = 188743760
            Case "flag10"
                Get_MSP_FIELDID = 188743761
            Case "flag11"
                Get_MSP_FIELDID = 188743972
            Case "flag12"
                Get_MSP_FIELDID = 188743973
            Case "flag13"
                Get_MSP_FIELDID = 188743974
            Case "flag14"
                Get_MSP_FIELDID = 188743975
            Case "flag15"
                Get_MSP_FIELDID = 188743976
            Case "flag16"
                Get_MSP_FIELDID = 188743977
            Case "flag17"
                Get_MSP_FIELDID = 188743978
            Case "flag18"
                Get_MSP_FIELDID = 188743979
            Case "flag19"
                Get_MSP_FIELDID = 188743980
            Case "flag20"
                Get_MSP_FIELDID = 188743981
            Case "freeslack"
                Get_MSP_FIELDID = 188743701
            ' The four hyperlink keys take the contiguous codes 188743897 to 188743900. Note that
            ' "hyperlinkhref" (188743900) is listed before "hyperlinksubaddress" (188743899), so
            ' listing order does not follow numeric order.
            Case "hyperlink"
                Get_MSP_FIELDID = 188743897
            Case "hyperlinkaddress"
                Get_MSP_FIELDID = 188743898
            Case "hyperlinkhref"
                Get_MSP_FIELDID = 188743900
            Case "hyperlinksubaddress"
                Get_MSP_FIELDID = 188743899
            Case "id"
                Get_MSP_FIELDID = 188743703
            Case "indicators"
                Get_MSP_FIELDID = 188743885
            Case "latefinish"
                Get_MSP_FIELDID = 188743720
            Case "latestart"
                Get_MSP_FIELDID = 188743719
            Case "linkedfields"
                Get_MSP_FIELDID = 188743778
            Case "name"
                Get_MSP_FIELDID = 188743694
            Case "notes"
                Get_MSP_FIELDID = 188743695
            ' Number1 to Number5 are 188743767 to 188743771, and Number6 to Number20 are 188743982
            ' to 188743996. A caller looking up "number6" gets a value 211 above Number5.
            Case "number1"
                Get_MSP_FIELDID = 188743767
            Case "number2"
                Get_MSP_FIELDID = 188743768
            Case "number3"
                Get_MSP_FIELDID = 188743769
            Case "number4"
                Get_MSP_FIELDID = 188743770
            Case "number5"
                Get_MSP_FIELDID = 188743771
            Case "number6"
                Get_MSP_FIELDID = 188743982
            Case "number7"
                Get_MSP_FIELDID = 188743983
            Case "number8"
                Get_MSP_FIELDID = 188743984
            Case "number9"
                Get_MSP_FIELDID = 188743985
            Case "number10"
                Get_MSP_FIELDID = 188743986
            Case "number11"
                Get_MSP_FIELDID = 188743987
            Case "number12"
                Get_MSP_FIELDID = 188743988
            Case "number13"
                Get_MSP_FIELDID = 188743989
            Case "number14"
                Get_MSP_FIELDID = 188743990
            Case "number15"
                Get_MSP_FIELDID = 188743991
            Case "number16"
                Get_MSP_FIELDID = 188743992
            Case "number17"
                Get_MSP_FIELDID = 188743993
            Case "number18"
                Get_MSP_FIELDID = 188743994
            Case "number19"
                Get_MSP_FIELDID = 188743995
            Case "number20"
                Get_MSP_FIELDID = 188743996
            Case "objects"
                Get_MSP_FIELDID = 188743777
            ' Outline codes step by 2, from 188744096 for "outlinecode1" to 188744114 for
            ' "outlinecode10". The odd values between them belong to no key in this table.
            Case "outlinecode1"
                Get_MSP_FIELDID = 188744096
            Case "outlinecode2"
                Get_MSP_FIELDID = 188744098
            Case "outlinecode3"
                Get_MSP_FIELDID = 188744100
            Case "outlinecode4"
                Get_MSP_FIELDID = 188744102
            Case "outlinecode5"
                Get_MSP_FIELDID = 188744104
            Case "outlinecode6"
                Get_MSP_FIELDID = 188744106
            Case "outlinecode7"
                Get_MSP_FIELDID = 188744108
            Case "outlinecode8"
                Get_MSP_FIELDID = 188744110
            Case "outlinecode9"
                Get_MSP_FIELDID = 188744112
            Case "outlinecode10"
                Get_MSP_FIELDID = 188744114
            Case "outlinelevel"
                Get_MSP_FIELDID = 188743765
            Case "outlinenumber"
                Get_MSP_FIELDID = 188743782
            Case "overallocated"
                Get_MSP_FIELDID = 188743905
            Case "overtimecost"
                Get_MSP_FIELDID = 188743848
            Case "overtimework"
                Get_MSP_FIELDID = 188743843
            Case "percentcomplete"
                Get_MSP_FIELDID = 188743712
            Case "percentworkcomplete"
                Get_MSP_FIELDID = 188743713
            ' This key keeps the percent sign inside the name ("physical%complete"), unlike
            ' "percentcomplete" and "percentworkcomplete", which spell the word out. Each must be
            ' passed in its own exact form.
            Case "physical%complete"
                Get_MSP_FIELDID = 188744799
            Case "predecessors"
                Get_MSP_FIELDID = 188743727
            Case "preleveledfinish"
                Get_MSP_FIELDID = 188744050
            Case "preleveledstart"
                Get_MSP_FIELDID = 188744049
            Case "priority"
                Get_MSP_FIELDID = 188743705
            Case "project"
                Get_MSP_FIELDID = 188743764
            Case "recurring"
                Get_MSP_FIELDID = 188743809
            Case "regularwork"
                Get_MSP_FIELDID = 188743846
            Case "remainingcost"
                Get_MSP_FIELDID = 188743690
            Case "remainingduration"
                Get_MSP_FIELDID = 188743711
            Case "remainingovertimecost"
                Get_MSP_FIELDID = 188743850
            Case "remainingovertimework"
                Get_MSP_FIELDID = 188743845
            Case "remainingwork"
                Get_MSP_FIELDID = 188743684
            Case "resourcegroup"
                Get_MSP_FIELDID = 188743793
            Case "resourceinitials"
                Get_MSP_FIELDID = 188743730
            Case "resourcenames"
                Get_MSP_FIELDID = 188743729
            Case "resourcetype"
                Get_MSP_FIELDID = 188744131
            Case "resume"
                Get_MSP_FIELDID = 188743779
            Case "spi"
                Get_MSP_FIELDID = 188744218
            Case "start"
                Get_MSP_FIELDID = 188743715
            ' Start1 to Start5 step by 3 (188743732, 188743735, … 188743744), and Start6 to
            ' Start10 step by 2 (188743962 to 188743970), matching the Finish entries above.
            Case "start1"
                Get_MSP_FIELDID = 188743732
            Case "start2"
                Get_MSP_FIELDID = 188743735
            Case "start3"
                Get_MSP_FIELDID = 188743738
            Case "start4"
                Get_MSP_FIELDID = 188743741
            Case "start5"
                Get_MSP_FIELDID = 188743744
            Case "start6"
                Get_MSP_FIELDID = 188743962
            Case "start7"
                Get_MSP_FIELDID = 188743964
            Case "start8"
                Get_MSP_FIELDID = 188743966
            Case "start9"
                Get_MSP_FIELDID = 188743968
            Case "start10"
                Get_MSP_FIELDID = 188743970
            Case "startslack"
                Get_MSP_FIELDID = 188744118
            Case "startvariance"
                Get_MSP_FIELDID = 188743725
            Case "status"
                Get_MSP_FIELDID = 188744223
            Case "stop"
                Get_MSP_FIELDID = 188743780
            Case "subprojectfile"
                Get_MSP_FIELDID = 188743706
            Case "successors"
                Get_MSP_FIELDID = 188743728
            Case "summary"
                Get_MSP_FIELDID = 188743772
            Case "sv"
                Get_MSP_FIELDID = 188743693
            Case "sv%"
                Get_MSP_FIELDID = 188744220
            Case "taskcalendar"
                Get_MSP_FIELDID = 188744082
            Case "tcpi"
                Get_MSP_FIELDID = 188744222
            ' Text codes fall into three groups. Text1 to Text5 step by 3 (188743731 to
            ' 188743743), Text6 to Text10 are contiguous (188743746 to 188743750), and Text11 to
            ' Text30 are contiguous from 188743997 to 188744016, which crosses into the 1887440xx
            ' range.
            Case "text1"
                Get_MSP_FIELDID = 188743731
            Case "text2"
                Get_MSP_FIELDID = 188743734
            Case "text3"
                Get_MSP_FIELDID = 188743737
            Case "text4"
                Get_MSP_FIELDID = 188743740
            Case "text5"
                Get_MSP_FIELDID = 188743743
            Case "text6"
                Get_MSP_FIELDID = 188743746
            Case "text7"
                Get_MSP_FIELDID = 188743747
            Case "text8"
                Get_MSP_FIELDID = 188743748
            Case "text9"
                Get_MSP_FIELDID = 188743749
            Case "text10"
                Get_MSP_FIELDID = 188743750
            Case "text11"
                Get_MSP_FIELDID = 188743997
            Case "text12"
                Get_MSP_FIELDID = 188743998
            Case "text13"
                Get_MSP_FIELDID = 188743999
            Case "text14"
                Get_MSP_FIELDID = 188744000
            Case "text15"
                Get_MSP_FIELDID = 188744001
            Case "text16"
                Get_MSP_FIELDID = 188744002
            Case "text17"
                Get_MSP_FIELDID = 188744003
            Case "text18"
                Get_MSP_FIELDID = 188744004
            Case "text19"
                Get_MSP_FIELDID = 188744005
            Case "text20"
                Get_MSP_FIELDID = 188744006
            Case "text21"
                Get_MSP_FIELDID = 188744007
            Case "text22"
                Get_MSP_FIELDID = 188744008
            Case "text23"
                Get_MSP_FIELDID = 188744009
            Case "text24"
                Get_MSP_FIELDID = 188744010
            Case "text25"
                Get_MSP_FIELDID = 188744011
            Case "text26"
                Get_MSP_FIELDID = 188744012
            Case "text27"
                Get_MSP_FIELDID = 188744013
            Case "text28"
                Get_MSP_FIELDID = 188744014
            Case "text29"
                Get_MSP_FIELDID = 188744015
            Case "text30"
                Get_MSP_FIELDID = 188744016
            Case "totalslack"
                Get_MSP_FIELDID = 188743702
            ' "type" is matched only as the whole word, so it is distinct from "resourcetype"
            ' (188744131) and "constrainttype" (188743697). The same holds for "id" against
            ' "uniqueid".
            Case "type"
                Get_MSP_FIELDID = 188743808
            Case "uniqueid"
                Get_MSP_FIELDID = 188743766
            ' "uniqueidpredecessors", "wbspredecessors" and the plain "predecessors" are three
            ' separate keys with unrelated codes: 188743775, 188744129 and 188743727.
            Case "uniqueidpredecessors"
                Get_MSP_FIELDID = 188743775
            Case "uniqueidsuccessors"
                Get_MSP_FIELDID = 188743776
            Case "vac"
                Get_MSP_FIELDID = 188744121
            Case "wbs"
                Get_MSP_FIELDID = 188743696
            Case "wbspredecessors"
                Get_MSP_FIELDID = 188744129
            Case "wbssuccessors"
                Get_MSP_FIELDID = 188744130
            Case "work"
                Get_MSP_FIELDID = 188743680
            Case "workvariance"
                Get_MSP_FIELDID = 188743683
            ' Every name not listed above ends here, including names with spaces or other
            ' punctuation and an empty or Nothing argument, and the function returns 0. No entry
            ' in the table maps to 0, so callers can use 0 as an unambiguous "not found" result
            ' and must check for it before passing the code on.
            Case Else
                Get_MSP_FIELDID = 0
        End Select

    End Function
End Module
