Imports clsCommDB
Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form



    '取得項目設定(スプレッドの列順固定の為、設定順をスプレッドの列順に
    '合わせておくと、スプレッドへの設定処理が簡単ですす)
    Private Sub subURTZM_Item()
        ' Columns are appended in ascending index order, so the result columns follow the
        ' spreadsheet order, but only the chosen fields appear and unchosen ones leave no gap.
        ' Example: flags on for 2, 3 and 24 give S_DATE, TENPO, DKIN as three consecutive columns.
        Dim i As Integer

        '***************************************
        'インデックス0は検索項目
        '***************************************

        For i = 1 To UBound(gPara取得M)
            ' The loop starts at 1 because index 0 holds the search item, and it tests the flags
            ' in ascending order, so column order follows index order. It only appends to
            ' mstrSQLM_Item and never clears it, so the caller must reset it before a fresh build;
            ' building twice without a reset repeats every chosen column. If UBound(gPara取得M) is
            ' below 2 nothing is added, and any Case above the upper bound can never run.
            If gPara取得M(i).blnGetFlag = True Then
                ' An index whose flag is on but has no matching Case (1, 60 to 69, 74 to 93, or
                ' above 98) adds nothing. A new field needs a Case at the index of its spreadsheet
                ' column.
                Select Case i

                    ' NVL swaps a null for 0, so a row with no value in this column yields 0 to
                    ' the reader rather than a database null; the same holds for every Case below
                    ' whose fallback is 0.
                    Case 2

                        ' Every column is read from alias A, so the final query must give its
                        ' table the alias A. Each alias repeats the column name, so values can be
                        ' fetched by name whatever position they land in.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.S_DATE  ,0  )  AS  S_DATE  "

                    ' Each fragment opens with a space and a comma. So whatever text mstrSQLM_Item
                    ' holds before the first chosen Case runs must already end with a select item,
                    ' or the list would begin with a bare comma.
                    Case 3

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TENPO   ,0  )  AS  TENPO   "

                    ' The order in which the Cases are written has no effect; only the loop index
                    ' decides where a column lands in the result.
                    Case 4

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.REGNO   ,0  )  AS  REGNO   "

                    Case 5

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KUBN    ,0  )  AS  KUBN    "

                    Case 6

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MKUBN   ,0  )  AS  MKUBN   "

                    Case 7

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KYAKU   ,0  )  AS  KYAKU   "

                    Case 8

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.CCD     ,0  )  AS  CCD     "

                    Case 9

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DDATE   ,0  )  AS  DDATE   "

                    Case 10

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DENP    ,0  )  AS  DENP    "

                    Case 11

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.GYO     ,0  )  AS  GYO     "

                    Case 12

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.BGYO    ,0  )  AS  BGYO    "

                    Case 13

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TANTO   ,0  )  AS  TANTO   "

                    Case 14

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIIRE   ,0  )  AS  SIIRE   "

                    Case 15

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MAKER   ,0  )  AS  MAKER   "

                    Case 16

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.BUMON   ,0  )  AS  BUMON   "

                    Case 17

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KYKSU   ,0  )  AS  KYKSU   "

                    Case 18

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.JAN     ,0  )  AS  JAN     "

                    Case 19

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MIX     ,0  )  AS  MIX     "

                    Case 20

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.ITAK    ,0  )  AS  ITAK    "

                    Case 21

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TOKUBAI ,0  )  AS  TOKUBAI "

                    Case 22

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TAXKUBN ,0  )  AS  TAXKUBN "

                    Case 23

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSU    ,0  )  AS  KOSU    "

                    Case 24

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKIN    ,0  )  AS  DKIN    "

                    ' Worked example: with flags on only for 24 and 25, the string grows by "
                    ' ,NVL(A.DKIN ,0 ) AS DKIN " and then " ,NVL(A.DKINS ,0 ) AS DKINS ", so DKIN
                    ' and DKINS become two adjacent result columns.
                    Case 25

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKINS   ,0  )  AS  DKINS   "

                    Case 26

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKIN    ,0  )  AS  UKIN    "

                    Case 27

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKINS   ,0  )  AS  UKINS   "

                    Case 28

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.URKIN   ,0  )  AS  URKIN   "

                    Case 29

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.URKINS  ,0  )  AS  URKINS  "

                    Case 30

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKEI    ,0  )  AS  DKEI    "

                    Case 31

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKEIS   ,0  )  AS  DKEIS   "

                    Case 32

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKEI    ,0  )  AS  UKEI    "

                    Case 33

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKEIS   ,0  )  AS  UKEIS   "

                    Case 34

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.URKEI   ,0  )  AS  URKEI   "

                    Case 35

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.URKEIS  ,0  )  AS  URKEIS  "

                    Case 36

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.NKUBN   ,0  )  AS  NKUBN   "

                    Case 37

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.NEBK    ,0  )  AS  NEBK    "

                    Case 38

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.NEBKS   ,0  )  AS  NEBKS   "

                    Case 39

                        ' This fragment ends at the alias with no trailing space. That does no
                        ' harm, because every fragment that can follow it begins with a space, so
                        ' the next token is never glued to SKEIANBN.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SKEIANBN,0  )  AS  SKEIANBN"

                    Case 40

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MIXANBN ,0  )  AS  MIXANBN "

                    Case 41

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TAXANBN ,0  )  AS  TAXANBN "

                    Case 42

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KYKSO   ,0  )  AS  KYKSO   "

                    Case 43

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KYKSO1  ,0  )  AS  KYKSO1  "

                    Case 44

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UTIME   ,0  )  AS  UTIME   "

                    Case 45

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.ZKOSIN  ,0  )  AS  ZKOSIN  "

                    Case 46

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SETDATE ,0  )  AS  SETDATE "

                    Case 47

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HENDATE ,0  )  AS  HENDATE "

                    Case 48

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DELDATE ,0  )  AS  DELDATE "

                    Case 49

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSDATE ,0  )  AS  KOSDATE "

                    Case 50

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSTIME ,0  )  AS  KOSTIME "

                    Case 51

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TNMTNO  ,0  )  AS  TNMTNO  "

                    Case 52

                        ' This column falls back to a single blank rather than 0, so a null
                        ' reaches the reader as a one-space string.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.PGMID   ,' ')  AS  PGMID   "

                    Case 53

                        ' HINBAN, COLOR, SSIZE and MEN_STATE share PGMID's one-space fallback, so
                        ' code reading these columns must expect a blank string, not 0, for a
                        ' null. The extra padding after the alias is outside any identifier and
                        ' does not change the query.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HINBAN  ,' ')  AS  HINBAN   "

                    Case 54

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.COLONO  ,0  )  AS  COLONO  "

                    Case 55

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIZENO  ,0  )  AS  SIZENO  "

                    Case 56

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KISETU  ,0  )  AS  KISETU  "

                    Case 57

                        ' COLOR and SSIZE are spaced differently from their neighbours, but they
                        ' still produce the same form of item: a null-guarded column with an alias
                        ' equal to its name.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.COLOR    ,' ' ) AS COLOR "

                    Case 58

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SSIZE    ,' ' ) AS SSIZE "

                    Case 59

                        ' SENDFLAG is the last Case before a gap. Indexes 60 to 69 have no Case,
                        ' so setting their flags changes nothing in the select list.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SENDFLAG,0  )  AS  SENDFLAG "

                    ' Because of that gap, when flags 59 and 70 are both on and nothing lies
                    ' between them, MENKUBN sits directly after SENDFLAG in the result.
                    Case 70

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MENKUBN ,0  )  AS  MENKUBN "

                    Case 71

                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MEN_KIN ,0  )  AS  MEN_KIN "

                    Case 72
                        ' MEN_STATE falls back to a blank, while MEN_STATE_CD on the next Case
                        ' falls back to 0. Code that reads both must therefore treat one as text
                        ' and the other as a number when the source is null.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MEN_STATE ,' ')  AS  MEN_STATE "

                    Case 73
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MEN_STATE_CD ,0  )  AS  MEN_STATE_CD "

                    Case 94
                        ' With two arguments COALESCE gives the same result as NVL here: the
                        ' column value, or 0 when it is null.
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXNO, 0) AS TAXNO "

                    Case 95
                        ' The tax Cases keep the same 0 fallback as the NVL Cases. So TAXRATE,
                        ' TAXNO_D, TAXRATE_D and TAXSWITCHFLAG also read as 0 for a null. When
                        ' their flags are set, they follow MEN_STATE_CD directly, because 74 to 93
                        ' add no columns.
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXRATE, 0) AS TAXRATE "

                    Case 96
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXNO_D, 0) AS TAXNO_D "

                    Case 97
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXRATE_D, 0) AS TAXRATE_D "

                    Case 98
                        ' Case 98 is the highest index handled, so any flag above it is skipped.
                        ' Once the loop passes this point, the list of chosen columns is complete.
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXSWITCHFLAG, 0) AS TAXSWITCHFLAG "

                End Select
            End If
        Next

    End Sub

End Class
