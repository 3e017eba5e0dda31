Module TENAOSI
    ''' <summary>
    ''' A value type: assigning one TenaDDS variable to another copies every field, so later edits
    ''' to one do not reach the other.
    ''' </summary>
    Structure TenaDDS
        Dim sHH As Short        '編集時間
        Dim sDD As Short        '編集日付
        Dim sSJ As Short        '編集順序
        Dim sJJ As Integer      '抑止時間
        Dim sjNUM As Short      '事象１
        Dim sKnum As Short      '事象１
        Dim sLEN As Short       '長さ
        Dim sTC As Short        '当初期間
        ''' <summary>
        ''' Integer allows values above the Short limit of 32767.
        ''' </summary>
        Dim sTT As Integer      'ＣＣ前の運航期問　２８－２－７４改修のためInteger
        Dim sCC As Integer      'ＣＣ後の運航期問　２８－２－７４改修のためInteger
        Dim sLL As Integer      'レイヤー
        Dim sRR As Integer      'レイヤー
        Dim sRk As Short        '予定 予定のまま１ 抑止後一旦消１２８　抑止後戻２５６
        Dim sOPT As Short       'オプション
        Dim Shift As Short      'シフト
        Dim JNO As Short        '事象番号
    End Structure

    Public TenaAflg As Short       'テーブル区分　０＝表示順テーブル　１＝スイッチに列び替えテーブル）
    '自動WORK BYOSI++
    Public iTeianCNT As Short      '提案事項 4/21
    Public wkTeianCNT As Short     '提案事項 4/21

    Structure Tenatbl
        Dim SNumV As Short      '順番号
        Dim crltV  As Short     '提案項目 12/24
        Dim crltNumV As Short   '提案順　12/24
    End Structure
    Public gintTeianCNT As Integer          '作業用提案事項数 1/6
    Public gintTeianCNT2 As Integer          '作業用提案事項数 1/6
    '自動WORK BYOSI--

    Public TeDDS As TenaDDS        '対象日指定
    Public TeDDD As TenaDDS        '対象日指定
    Public TeMigi As TenaDDS       '開始と終了時刻の指定
    Public TenatblVCnt As Short    'ＴＥＡＭテーブル数

    Public TeNAMAX As Short        'テナテーブルのＭＡＸ
    Public TeNaDIM As Short        '①に対する②の提案件数ＭＡＸ
    Public TeAnnMAX As Short       '変更アンノン・保留数

    Public TeAnnEDA As Short       '①以降の枝番号　1/8追加
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until ReDim, and indexing it before then
    ''' throws.
    ''' </summary>
    Public TeNA() As tblTEIAN      '表示ワーク
    ''' <summary>
    ''' VB array bounds give the upper index, so this holds 65 entries, 0 to 64.
    ''' </summary>
    Public TenaLV(64) As tblTEIAN        '各レベル用
    Public TeOSI() As tblTEIAN         '表示ワーク　2/29追加

    Public TenaLEVEL As Short      'Ｗｋテーブルの現在のレベル　４／２４追加
    Public TeOSIMAX As Short       '２／２９追加

    Public TeSU() As Short         '事象情報 12/25
    Public nowSJ As Short          '現在の時刻 12/25
    Public nowJJSS As Short        '現在の時刻 12/25

    '構造体は定義
    Public Structure tblTEIAN
        Dim intTEIAN As Short   '提案順
        Dim intEDABAN As Short  '枝番号　1/8追加
        Dim intSJ As Short      '時刻
        Dim intNum As Short     '事象１ J/K
        Dim intJnum As Short    '事象１
        Dim intKnum As Short    '事象２
        Dim intLEN As Short     '延長時間
        Dim intSDD As Short     '提案元　第二DDS
        Dim intSHH As Short     '提案元　第二HHS
        Dim intDDD As Short     'DDS
        Dim intDHH As Short     'HHS
        Dim intLeveL As Short   '何段階目の提案か　12/24
    End Structure

    Public TEACHTeNA As tblTEIAN   '１２／４追加　専用領域
    Public TeachTeNaMode As Short  '1/7追加
    Public TenaARI As tbl1416      '現在のテーブル
    Public TenaSJ As Short         '1/7　時刻
    Public tenaNUM As Short
    Public tenaJnum As Short
    Public tenaKnum As Short
    Public tenaLen As Short
    Public TenaDD As Short
    Public TenaHH As Short
    Public iTenaTBL1 As Short
    Public iTenaTBL2 As Short
    Public TenaWK1 As tbl1416      '作業テーブル
    Public Tenawk2 As tbl1416      '作業テーブル

'----------------------------------------------------------------------------------------
    Public Sub sTeTCRTClear(ByRef TeD As TenaDDS)
        ' Only the period fields sCC, sTT, sRR and sTC are zeroed. sLL, the time, event and flag
        ' fields keep their values.
        TeD.sCC = 0
        TeD.sTT = 0
        TeD.sRR = 0
        TeD.sTC = 0
    End Sub
End Module
