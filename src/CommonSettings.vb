''' <summary>
''' Holds shared, module-level lists of Japanese display labels for swimming meet records: sex,
''' stroke, distance, round, withdrawal or disqualification, age group, pool length, indoor or
''' outdoor, timing method and manual or automatic display. Every list except GClass starts with an
''' empty string at index 0, so its first real label sits at index 1, while GClass starts at index
''' 0. Distance labels are padded with leading spaces to five characters, so "  25m" and "1500m"
''' line up.
''' </summary>
Module CommonSettings
    '性別
    Public ReadOnly Sex As New List(Of String) From {
        "",
        "男子",
        "女子",
        "混合"
    }


    '種目区分
    Public ReadOnly Style As New List(Of String) From {
        "",
        "自由形",
        "背泳ぎ",
        "平泳ぎ",
        "バタフライ",
        "個人メドレー",
        "フリーリレー",
        "メドレーリレー"
    }

    '距離
    Public ReadOnly Distance As New List(Of String) From {
        "",
        "  25m",
        "  50m",
        " 100m",
        " 200m",
        " 400m",
        " 800m",
        "1500m"
    }

    '予選区分
    Public ReadOnly Race As New List(Of String) From {
        "",
        "予選",
        "準決勝",
        "タイム決勝",
        "Ｂ決勝",
        "Ａ決勝",
        "決勝",
        "スイムオフ"
    }

    '棄権/失格
    Public ReadOnly Reason As New List(Of String) From {
        "",
        "棄権",
        "失格",
        "途中棄権",
        "オープン",
        "失格１",
        "失格２",
        "失格３",
        "失格４"
    }

    'グループ区分
    Public ReadOnly GClass As New List(Of String) From {
        "幼児",
        "学童",
        "中学",
        "高校",
        "大学",
        "一般"
    }

    '長水路(50m)/短水路(25m)
    Public ReadOnly LorS As New List(Of String) From {
        "",
        "長水路",
        "短水路"
    }

    '屋内/屋外
    Public ReadOnly Place As New List(Of String) From {
        "",
        "屋内",
        "屋外"
    }

    '計測区分
    Public ReadOnly Measure As New List(Of String) From {
        "",
        "両側",
        "スタートサイド"
    }

    '表示＜手動／自動＞
    Public ReadOnly MSystem As New List(Of String) From {
        "",
        "手動",
        "自動"
    }


End Module
