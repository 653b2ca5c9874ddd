#!/usr/bin/env python3
# Writes APPRON's sample food table: `makedata.py v6 OUTDIR` (struct.dat, id.dat, name1-18.dat,
# nicname.dat, trans.dat, food.dat, QR.txt) or `makedata.py v7 OUTDIR` (nutrients.dat,
# components.csv, nicnames.csv, qr.txt). The foods, names and values are MADE UP: this is not a
# real food composition table, only data with the shape that the programs' code fixes.
# Both versions hold the same 2191 foods in food-number order; values are per 100 g, -1 = none.
import os, random, struct, sys, unicodedata

# Foods per group: EACH_GROUP_NUM(k) + 1 (APPRONBas.vb).
SIZES = [159, 62, 27, 93, 43, 362, 174, 49, 53, 419, 291, 20, 58, 31, 141, 58, 129, 22]
# Per group: base words | varieties ('-' = none) | forms. A name is "base　[variety　]form"; a word
# written "漢字=かな" gives its kana reading for the nicknames, which are all kana.
GROUPS = """こめ こむぎ おおむぎ そば とうもろこし あわ ひえ きび ライむぎ えんばく はとむぎ アマランサス キヌア もろこし|- 国産=こくさん 輸入=ゆにゅう|生=なま ゆで 乾=ほし 粉=こ 焼き=やき 蒸し=むし
さつまいも さといも じゃがいも やまのいも こんにゃく キャッサバ くずでん粉=くずでんぷん はるさめ|- 皮つき=かわつき|生=なま ゆで 蒸し=むし 焼き=やき 水煮=みずに 冷凍=れいとう
上白糖=じょうはくとう 黒砂糖=くろざとう 三温糖=さんおんとう グラニュー糖=グラニューとう はちみつ メープルシロップ 水あめ=みずあめ|-|固形=こけい 粉末=ふんまつ 液状=えきじょう 顆粒=かりゅう 角=かく
だいず あずき いんげんまめ えんどう そらまめ りょくとう ひよこまめ レンズまめ とうふ 納豆=なっとう|- 国産=こくさん 輸入=ゆにゅう|乾=ほし ゆで 水煮=みずに 缶詰=かんづめ 煮豆=にまめ 粉=こ
アーモンド ごま くるみ らっかせい くり ぎんなん カシューナッツ まつ|-|生=なま 乾=ほし いり 味付け=あじつけ ゆで 練り=ねり
キャベツ だいこん にんじん たまねぎ はくさい ほうれんそう こまつな ねぎ トマト きゅうり なす かぼちゃ ピーマン ブロッコリー レタス ごぼう れんこん たけのこ もやし アスパラガス オクラ セロリ しゅんぎく みずな かぶ|- 春採り=はるどり 冬採り=ふゆどり|生=なま ゆで いため 水煮=みずに 冷凍=れいとう 漬物=つけもの
りんご みかん バナナ ぶどう もも なし かき いちご メロン すいか キウイ レモン パイン うめ さくらんぼ|- 国産=こくさん 輸入=ゆにゅう|生=なま 缶詰=かんづめ ジャム 乾=ほし 果汁=かじゅう 冷凍=れいとう
しいたけ えのきたけ しめじ まいたけ エリンギ なめこ まつたけ きくらげ|-|生=なま ゆで 乾=ほし いため 水煮=みずに 缶詰=かんづめ 佃煮=つくだに
あおのり こんぶ わかめ ひじき もずく てんぐさ あまのり めかぶ|-|素干し=すぼし 生=なま 乾=ほし 水煮=みずに 塩蔵=えんぞう 佃煮=つくだに 味付け=あじつけ
あじ いわし さば さけ まぐろ かつお さんま たい ぶり たら ひらめ かれい うなぎ いか たこ えび かに あさり しじみ ほたて まがき うに しらす あなご|- 養殖=ようしょく 輸入=ゆにゅう|生=なま 焼き=やき 水煮=みずに 干し=ほし 缶詰=かんづめ フライ
牛かた=ぎゅうかた 牛ロース=ぎゅうロース 牛ばら=ぎゅうばら 牛もも=ぎゅうもも 牛ヒレ=ぎゅうヒレ 豚かた=ぶたかた 豚ロース=ぶたロース 豚ばら=ぶたばら 豚もも=ぶたもも 豚ヒレ=ぶたヒレ 鶏むね=とりむね 鶏もも=とりもも 鶏ささみ=とりささみ ひき肉=ひきにく ハム ベーコン ソーセージ レバー|- 国産=こくさん 輸入=ゆにゅう|生=なま 焼き=やき ゆで 揚げ=あげ 蒸し=むし 煮=に
鶏卵=けいらん うずら卵=うずらたまご あひる卵=あひるたまご 卵黄=らんおう 卵白=らんぱく|-|生=なま ゆで 焼き=やき 乾燥=かんそう
普通牛乳=ぎゅうにゅう ヨーグルト チーズ クリーム 脱脂粉乳=だっしふんにゅう アイス 乳酸菌飲料=にゅうさんきんいんりょう|- 低脂肪=ていしぼう|加糖=かとう 無糖=むとう 粉末=ふんまつ 濃縮=のうしゅく 冷凍=れいとう
オリーブ油=オリーブゆ ごま油=ごまあぶら なたね油=なたねゆ 大豆油=だいずゆ バター マーガリン ラード|-|精製=せいせい 未精製=みせいせい 有塩=ゆうえん 食塩不使用=むえん 調合=ちょうごう
まんじゅう ようかん せんべい だんご どら焼=どらやき カステラ ビスケット クッキー ケーキ ドーナツ チョコ キャンデー プリン ゼリー|- 徳用=とくよう 小袋=こぶくろ|生=なま 焼き=やき 揚げ=あげ 蒸し=むし 冷凍=れいとう
緑茶=りょくちゃ 紅茶=こうちゃ コーヒー ココア 清酒=せいしゅ ビール ワイン 焼酎=しょうちゅう|- 甘味=かんみ|浸出液=しんしゅつえき 粉末=ふんまつ 缶=かん 瓶=びん
しょうゆ みそ 食塩=しょくえん 食酢=しょくす ソース ケチャップ マヨネーズ ドレッシング だし カレールウ こしょう からし|- 減塩=げんえん 業務用=ぎょうむよう|液状=えきじょう 粉末=ふんまつ 固形=こけい 練り=ねり 顆粒=かりゅう
コロッケ ぎょうざ しゅうまい ハンバーグ グラタン|-|冷凍=れいとう レトルト 惣菜=そうざい チルド 缶詰=かんづめ""".split("\n")

# Components from index 3 on: name unit decimals scale (a typical top value per 100 g).
COMPS = """廃棄率 % 0 60|エネルギー kcal 0 0|熱量 kJ 0 0|水分 g 1 0|たんぱく質 g 1 0|ｱﾐﾉ酸組成によるたんぱく質 g 1 0
脂質 g 1 0|ﾄﾘｱｼﾙｸﾞﾘｾﾛｰﾙ当量 g 1 0|飽和脂肪酸 g 2 10|一価不飽和脂肪酸 g 2 10|多価不飽和脂肪酸 g 2 8|ｺﾚｽﾃﾛｰﾙ mg 0 300
食物繊維総量 g 1 0|水溶性食物繊維 g 1 3|不溶性食物繊維 g 1 8|利用可能炭水化物 g 1 0|炭水化物 g 1 0|灰分 g 1 5
ﾅﾄﾘｳﾑ mg 0 1500|ｶﾘｳﾑ mg 0 800|ｶﾙｼｳﾑ mg 0 300|ﾏｸﾞﾈｼｳﾑ mg 0 150|ﾘﾝ mg 0 400|鉄 mg 1 5|亜鉛 mg 1 4|銅 mg 2 0.8|ﾏﾝｶﾞﾝ mg 2 2
ﾖｳ素 μg 0 100|ｾﾚﾝ μg 0 50|ｸﾛﾑ μg 0 10|ﾓﾘﾌﾞﾃﾞﾝ μg 0 80|ﾚﾁﾉｰﾙ μg 0 200|α-ｶﾛﾃﾝ μg 0 500|β-ｶﾛﾃﾝ μg 0 3000
β-ｸﾘﾌﾟﾄｷｻﾝﾁﾝ μg 0 200|β-ｶﾛﾃﾝ当量 μg 0 0|ﾚﾁﾉｰﾙ活性当量 μg 0 400|ﾋﾞﾀﾐﾝD μg 1 10|α-ﾄｺﾌｪﾛｰﾙ mg 1 5
β-ﾄｺﾌｪﾛｰﾙ mg 1 1|γ-ﾄｺﾌｪﾛｰﾙ mg 1 5|δ-ﾄｺﾌｪﾛｰﾙ mg 1 2|ﾋﾞﾀﾐﾝK μg 0 200|ﾋﾞﾀﾐﾝB1 mg 2 0.8|ﾋﾞﾀﾐﾝB2 mg 2 0.5
ﾅｲｱｼﾝ mg 1 10|ﾋﾞﾀﾐﾝB6 mg 2 0.6|ﾋﾞﾀﾐﾝB12 μg 1 10|葉酸 μg 0 200|ﾊﾟﾝﾄﾃﾝ酸 mg 2 2|ﾋﾞｵﾁﾝ μg 1 20|ﾋﾞﾀﾐﾝC mg 0 100
食塩相当量 g 1 0|ｱﾙｺｰﾙ g 1 0|硝酸ｲｵﾝ g 1 0.5|ﾃｵﾌﾞﾛﾐﾝ g 1 0.5|ｶﾌｪｲﾝ g 1 0.5|ﾀﾝﾆﾝ g 1 0.5|ﾎﾟﾘﾌｪﾉｰﾙ g 1 0.5|酢酸 g 1 1""".replace("\n", "|").split("|")
AMINO = "ｲｿﾛｲｼﾝ ﾛｲｼﾝ ﾘｼﾞﾝ ﾒﾁｵﾆﾝ ｼｽﾁﾝ 含硫ｱﾐﾉ酸 ﾌｪﾆﾙｱﾗﾆﾝ ﾁﾛｼﾝ 芳香族ｱﾐﾉ酸 ｽﾚｵﾆﾝ ﾄﾘﾌﾟﾄﾌｧﾝ ﾊﾞﾘﾝ ﾋｽﾁｼﾞﾝ ｱﾙｷﾞﾆﾝ ｱﾗﾆﾝ ｱｽﾊﾟﾗｷﾞﾝ酸 ｸﾞﾙﾀﾐﾝ酸 ｸﾞﾘｼﾝ ﾌﾟﾛﾘﾝ ｾﾘﾝ ｱﾐﾉ酸組成計"
FATTY = ("4:0 6:0 8:0 10:0 12:0 14:0 15:0 16:0 17:0 18:0 20:0 22:0 24:0 14:1 16:1 17:1 18:1 20:1 22:1 24:1 "
         "16:2 16:3 16:4 18:2n-6 18:3n-3 18:3n-6 18:4n-3 20:2n-6 20:3n-6 20:4n-3 20:4n-6 20:5n-3 22:4n-6 22:5n-3 22:6n-3")
COMPS += [a + " mg 0 1000" for a in AMINO.split()] + ["脂肪酸" + f + " mg 0 500" for f in FATTY.split()]
COMPS += ["成分%03d mg 1 10" % i for i in range(len(COMPS) + 3, 173)] + ["ﾅｲｱｼﾝ当量 mg 1 0"]  # last: V7 only
COMPS = [(n, u, int(d), float(s)) for n, u, d, s in (c.split() for c in COMPS)]
HEAD = [("食品番号", 5, "", 0), ("食品名", 43, "", 0), ("重量", 6, "g", 1)]
IDX = {c[0]: i + 3 for i, c in enumerate(COMPS)}
# Typical protein, fat and carbohydrate (g per 100 g) of each group.
PFC = "8 2 70|2 0.3 25|0.5 0 90|15 8 30|18 50 20|2 0.3 6|0.7 0.3 12|3 0.5 6|5 1 8|20 5 0.5|19 15 0.3|12 10 0.5|3 3 6|0.3 85 0.5|5 15 60|0.3 0 5|5 5 20|8 10 20".split("|")
NIC_LINES = 1942
ANIMAL = range(9, 13)  # 魚介類, 肉類, 卵類, 乳類: no fibre values


def foods():
    """[(ID, name, base, nickname)] in food-number order; every base gets an even share."""
    out = []
    for k, (n, line) in enumerate(zip(SIZES, GROUPS)):
        bases, vars_, forms = ([(w + "=" + w).split("=")[:2] for w in p.split()] for p in line.split("|"))
        for b, (base, yomi) in enumerate(bases):
            cnt = (b + 1) * n // len(bases) - b * n // len(bases)
            for j in range(cnt):
                var, form = vars_[j // len(forms)], forms[j % len(forms)]
                name = base + "　" + ("" if var[0] == "-" else var[0] + "　") + form[0]
                nic = yomi + ("" if var[0] == "-" else var[1]) + form[1]
                out.append(("%02d%03d" % (k + 1, len(out) - sum(SIZES[:k]) + 1), name, yomi, nic))
    return out


def values(fs):
    rnd = random.Random(60)
    rows = []
    for fid, name, base, nic in fs:
        k = int(fid[:2]) - 1
        v = [round(s * rnd.random() ** 2, d) for n, u, d, s in COMPS]
        i = IDX
        v[0] = 0 if rnd.random() < 0.6 else 5 * int(rnd.random() * 13)
        p, f, c = (round(float(x) * 3 * rnd.random() ** 2, 1) for x in PFC[k].split())
        a = v[i["灰分"] - 3]
        if p + f + c + a > 100:
            p, f, c, a = (round(x * 95 / (p + f + c + a), 1) for x in (p, f, c, a))
        kcal = round(4 * p + 9 * f + 4 * c)
        for key, x in (("たんぱく質", p), ("脂質", f), ("炭水化物", c), ("灰分", a), ("エネルギー", kcal),
                       ("熱量", round(kcal * 4.184)), ("水分", round(100 - p - f - c - a, 1)),
                       ("ｱﾐﾉ酸組成によるたんぱく質", round(p * 0.85, 1)), ("ﾄﾘｱｼﾙｸﾞﾘｾﾛｰﾙ当量", round(f * 0.9, 1)),
                       ("利用可能炭水化物", round(c * 0.9, 1)), ("ﾅｲｱｼﾝ当量", round(v[i["ﾅｲｱｼﾝ"] - 3] + p / 6, 1)),
                       ("食物繊維総量", round(v[i["水溶性食物繊維"] - 3] + v[i["不溶性食物繊維"] - 3], 1)),
                       ("食塩相当量", round(v[i["ﾅﾄﾘｳﾑ"] - 3] * 2.54 / 1000, 1)),
                       ("β-ｶﾛﾃﾝ当量", round(v[i["β-ｶﾛﾃﾝ"] - 3] + (v[i["α-ｶﾛﾃﾝ"] - 3] + v[i["β-ｸﾘﾌﾟﾄｷｻﾝﾁﾝ"] - 3]) / 2)),
                       ("ｱﾙｺｰﾙ", round(rnd.random() * 15, 1) if k == 15 else 0)):
            v[i[key] - 3] = x
        for j in range(i["硝酸ｲｵﾝ"] - 3, len(v)):  # minor components: none for some groups
            if (j * 7 + k * 3) % 11 == 0:
                v[j] = -1
        for j in range(8, len(v)):  # and a few gaps anywhere
            if rnd.random() < 0.03:
                v[j] = -1
        if k in ANIMAL:
            for key in ("水溶性食物繊維", "不溶性食物繊維", "食物繊維総量"):
                v[i[key] - 3] = -1
        if k == 0:  # 穀類: no ﾖｳ素 … ﾓﾘﾌﾞﾃﾞﾝ
            for j in range(i["ﾖｳ素"] - 3, i["ﾓﾘﾌﾞﾃﾞﾝ"] - 2):
                v[j] = -1
        rows.append(v)
    return rows


SMALL = dict(zip("ぁぃぅぇぉっゃゅょゎ", "あいうえおつやゆよわ"))
VOWEL = {c: "あいうえお"[i] for i, r in enumerate(["あかさたなはまやらわがざだばぱ", "いきしちにひみりぎじぢびぴ",
         "うくすつぬふむゆるぐずづぶぷ", "えけせてねへめれげぜでべぺ", "おこそとのほもよろをごぞどぼぽ"]) for c in r}


def sortkey(s):
    """Order of StrComp(..., CompareMethod.Text) under Mono for kana text (the same in the
    invariant and ja-JP cultures): case, width and kana type are ignored; kana are compared first
    without voicing marks and size (ー counts as the vowel before it), then by voicing, then by
    size. (Kanji would sort differently in the two cultures, so nicknames are kana only.)"""
    s = "".join(chr(ord(c) - 0x60) if "ァ" <= c <= "ヶ" else c for c in unicodedata.normalize("NFKC", s).casefold())
    key = ([], [], [])
    for c in s:
        d = unicodedata.normalize("NFD", c)
        if c == "ー" and key[0]:
            c, v, t = VOWEL.get(key[0][-1], key[0][-1]), 0, 2
        else:
            c, v, t = SMALL.get(d[0], d[0]), {"\u3099": 1, "\u309a": 2}.get(d[1:], 0), int(d[0] in SMALL)
        for lst, x in zip(key, (c, v, t)):
            lst.append(x)
    return key


def nicknames(fs):
    """[(nickname, [food numbers])] sorted: the first foods of some bases share the base word (2-4
    foods each), every other food has its own kana nickname; NIC_LINES lines in all."""
    extra, pattern, shared, done = len(fs) - NIC_LINES, [2, 3, 2, 4, 2, 3, 2], {}, set()
    first = {}
    for n, f in enumerate(fs, 1):
        first.setdefault(f[2], []).append(n)
    for b, (base, nums) in enumerate(first.items()):
        if extra == 0:
            break
        c = min(pattern[b % len(pattern)], extra + 1, len(nums))
        shared[base] = nums[:c]
        done.update(nums[:c])
        extra -= c - 1
    nics = sorted(list(shared.items()) + [(f[3], [n]) for n, f in enumerate(fs, 1) if n not in done],
                  key=lambda x: sortkey(x[0]))
    assert extra == 0 and len(nics) == NIC_LINES
    assert all(sortkey(a[0]) < sortkey(b[0]) for a, b in zip(nics, nics[1:])), "nicknames not distinct"
    assert all("ぁ" <= c <= "ヶ" or c == "ー" for x, _ in nics for c in x), "nicknames must be kana"
    return nics


def write(path, lines, enc="utf-8"):
    with open(path, "w", encoding=enc, newline="\r\n") as f:
        f.write("".join(line + "\n" for line in lines))


def main(ver, out):
    os.makedirs(out, exist_ok=True)
    fs, p = foods(), lambda name: os.path.join(out, name)
    assert len(fs) == sum(SIZES) == 2191 and len({f[1] for f in fs}) == len(fs) and len(COMPS) == 171
    assert max(len(f[1].encode()) for f in fs) <= 43 and len(IDX) == 171  # names fit; columns unique
    assert all(n in IDX for n in "廃棄率 鉄 銅 ﾘﾝ ｾﾚﾝ ｸﾛﾑ ｾﾘﾝ".split()) and IDX["廃棄率"] == 3  # named in code
    vals, nics = values(fs), nicknames(fs)
    open(p("APPRON.chm"), "wb").close()  # a blank placeholder for the help text, which is not here
    if ver == "v6":
        write(p("struct.dat"), ["%s,%d,%s,%d" % h for h in HEAD] + ["%s,6,%s,%d" % c[:3] for c in COMPS[:170]])
        write(p("id.dat"), ["%s,%d" % (f[0], n) for n, f in enumerate(fs, 1)])
        for k in range(18):
            write(p("name%d.dat" % (k + 1)), [f[1] for f in fs if int(f[0][:2]) == k + 1])
        write(p("nicname.dat"), ["%s,%d,%s" % (x, len(ns), ",".join(map(str, ns))) for x, ns in nics])
        write(p("trans.dat"), ["%02d%02d,%d" % (t % 18 + 1, t // 18 + 1, sum(SIZES[:t % 18]) + t // 18 + 1)
                               for t in range(48)])
        with open(p("food.dat"), "wb") as f:
            for (fid, name, base, nic), v in zip(fs, vals):
                f.write(fid.encode() + name.encode().ljust(43) + struct.pack("<170d", *v[:170]))
        write(p("QR.txt"), ["APPRON Ver.6.0 献立QR", "サンプル食品成分表（架空の値）",
                            "/".join(COMPS[c][0] for c in (1, 4, 6, 11, 12, 16, 52, 36, 43, 44, 48, 51, 19, 20, 23))])
    else:
        write(p("components.csv"), ["%s,%s,%d" % (n, u, d) for n, l, u, d in HEAD] +
              ["%s,%s,%d" % c[:3] for c in COMPS])
        write(p("nicnames.csv"), ["%s,%s" % (x, "/".join(map(str, ns))) for x, ns in nics])
        with open(p("nutrients.dat"), "wb") as f:
            for (fid, name, base, nic), v in zip(fs, vals):
                f.write(fid.encode().ljust(6, b"\0") + name.encode().ljust(66, b"\0") + struct.pack("<171d", *v))
        write(p("qr.txt"), ["APPRON Ver.7.0 献立QR", "サンプル食品成分表（架空の値）",
                            "/".join(COMPS[c][0] for c in (2, 5, 8, 78, 7, 14, 12, 53, 35, 42, 43, 45, 48, 51, 17, 18, 19, 22))],
              "shift_jis")


if __name__ == "__main__":
    if len(sys.argv) != 3 or sys.argv[1] not in ("v6", "v7"):
        sys.exit("usage: makedata.py v6|v7 OUTDIR")
    main(*sys.argv[1:])
