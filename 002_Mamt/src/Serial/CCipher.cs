/*
 * Decodes a short serial string back into a number. The caller supplies a table index, and the
 * first character is passed through that one of four 16-symbol substitution tables to give a hex
 * digit. That digit, from 0 to 15, picks a pairing of substitution table and character
 * permutation. The last four characters are then unpermuted and unsubstituted with that pairing
 * and parsed as hex, so the result lies between 0 and 65535. Decoding needs the string-taking
 * constructor: the int constructor sets encode-only mode, in which Decode always returns false.
 */
using System;

namespace Serial {
/// <summary>
/// シリアル解読クラスです。
/// </summary>
internal class CCipher
{
    /// <summary>
    /// m_strCipher is overwritten inside Decode with its own last four characters, so calling
    /// Decode a second time on the same instance works on that shortened string.
    /// </summary>
    private bool m_bEncodeOnly = true;
    private int m_nCode = 0;
    private string m_strCipher = "";
    /// <summary>
    /// In each row, position j (0–15) holds the symbol for hex digit j. Decoding searches a row for
    /// the symbol and emits j, and encoding does the reverse lookup.
    /// </summary>
    char[,] gCaesarTbls = new char[ , ]{
		 { 'J', 'A', 'Z', 'M', 'E', 'W', 'T', 'G', '2', 'Q', 'L', '6', 'V', '8', 'C', '5' },
		 { 'H', '9', 'S', 'U', 'F', 'K', '7', 'B', 'Q', '5', 'C', '2', 'M', 'X', 'J', '4' },
		 { 'Y', 'D', 'X', 'L', '3', 'F', 'A', 'P', 'S', 'G', '4', 'W', '8', 'N', '5', 'R' },
		 { 'V', 'R', 'H', 'N', 'B', '7', 'P', '4', 'D', '9', 'T', 'E', 'Z', '3', 'K', 'U' }
	 };

    /// <summary>
    /// 暗号化の場合のコンストラクタ
    /// </summary>
    /// <param name="nCode">32bitの数値</param>
    internal CCipher( int nCode )
    {
        m_bEncodeOnly = true;
        m_nCode = nCode;
        m_strCipher = "";
    }

    /// <summary>
    /// 複合化の場合のコンストラクタ
    /// </summary>
    /// <param name="lpszCipher">解読したい文字列</param>
    internal CCipher( string lpszCipher )
    {
        m_bEncodeOnly = false;
        m_nCode = 0;
        m_strCipher = lpszCipher;
    }

    /// <summary>
    /// コンストラクタで解読する文字列をセットしたときに使える。
    /// </summary>
    /// <param name="nHeadType">ヘッドで使われている暗号化方式の配列番号(0-3)</param>
    /// <param name="nCode">解読した数値</param>
    internal bool Decode( int nHeadType, ref int nCode )
    {
        //暗号化だけのインスタンスのときは、エラー
        if( m_bEncodeOnly == true )
        {
            return false;
        }

        //ヘッドの暗号化識別の値が、範囲外のときは、エラー
        if( nHeadType < 0 || nHeadType > 3 )
        {
            return false;
        }

        // Only element 0 of this buffer is used, because the head is substituted with length 1.
        char[] sBuf = new char[ 4 ];

        // An empty cipher string throws here instead of returning false. A string shorter than
        // four characters throws at the Substring below.
        sBuf[ 0 ] = m_strCipher[ 0 ];

        //ヘッドのシーザー暗号を配列番号で指定されたテーブルで複合化
        if( CaesarCipher( nHeadType, ref sBuf, 1, false ) == false )
        {
            return false;
        }

        int nCombination = 0;

        // The decoded head is always 0–9 or A–F, so nCombination ends up between 0 and 15. For
        // example, '7' gives 7 and 'B' gives 11.
        if( sBuf[ 0 ] < 'A' )
        {
            nCombination = ( int )( sBuf[ 0 ] - '0' );
        }
        else
        {
            nCombination = ( int )( sBuf[ 0 ] - 'A' + 10 );
        }

        // Only the final four characters are kept. In a five-character string that means
        // characters 1 to 4, and in a longer string everything between the head and these four is
        // ignored.
        m_strCipher = m_strCipher.Substring( m_strCipher.Length - 4, 4 );
        char[] sBufMix = m_strCipher.ToCharArray();

        //ヘッドを除去した部分を作成した暗号化方式で複合化
        if( MixCipher( nCombination, ref sBufMix, 4, false ) == false )
        {
            return false;
        }

        // The four restored hex digits are parsed as base 16, for example "00FF" gives 255.
        nCode = Convert.ToInt32( new string( sBufMix ), 16 );

        return true;
    }


    /// <summary>
    /// 文字列を受け取りシーザー暗号を施す処理
    /// </summary>
	/// <param name="nTbl">指定されたテーブルで暗号化する</param>
    /// <param name="sBuf">対象文字の入った文字配列</param>
	/// <param name="nLength">対象文字のバイト数（32bit）</param>
	/// <param name="bEncode">true：エンコード／false：デコード</param>
    private bool CaesarCipher( int nTbl, ref char[] sBuf, int nLength, bool bEncode )
    {
        // Only table indexes 0 to 3 exist.
        if( nTbl < 0 || nTbl > 3 )
        {
            return false;
        }

        if( bEncode == false )
        {
            for( int nDispCode = 0; nDispCode < nLength; nDispCode++ )
            {
                int j = 0;
                for( ; j < 16; j++ )
                {
                    if( sBuf[ nDispCode ] == gCaesarTbls[ nTbl, j ] )
                    {
                        if( j < 10 )
                        {
                            sBuf[ nDispCode ] = ( char )( '0' + j );
                            break;
                        }
                        else
                        {
                            sBuf[ nDispCode ] = ( char )( 'A' + j - 10 );
                            break;
                        }
                    }
                }

                // If the loop ran to 16, the symbol is not in the table and decoding fails.
                // Characters before this one may already have been rewritten in sBuf.
                if( j == 16 )
                {
                    return false;
                }
            }
        }
        else
        {
            for( int nDispCode = 0; nDispCode < nLength; nDispCode++ )
            {
                int j = sBuf[ nDispCode ];

                if( j < 'A' )
                {
                    j = j - '0';
                }
                else
                {
                    j = j - 'A' + 10;
                }

                if( j > -1 && j < 16 )
                {
                    sBuf[ nDispCode ] = gCaesarTbls[ nTbl, j ];
                }
                else
                {
                    return false;
                }
            }
        }

        return true;
    }

    /// <summary>
    /// 文字列を受け取り暗号化する
    /// 文字列の先頭は, CaesarのTable番号, ２文字目はＢｙｔｅ変位表番号
    /// 残りの文字列に変換を施す
    ///
    /// このメソッドは、BYTE変位表をランダムに使う
    /// CaesarCipherと、BYTE変位表を組み合わせ、文字列を暗号化する
    /// </summary>
    /// <param name="nCombination">組み合わせ番号</param>
    /// <param name="sBuf">対象文字の入った文字配列</param>
    /// <param name="nLength">対象文字のバイト数（32bit）</param>
    /// <param name="bEncode">true：エンコード／false：デコード</param>
    private bool MixCipher( int nCombination, ref char[] sBuf, int nLength, bool bEncode )
    {
        if( nCombination < 0 || nCombination > 15 )
        {
            return false;
        }

        // The switch below amounts to nCaesarTbl = nCombination / 4 and nSortTbl = nCombination %
        // 4. For example, 6 gives substitution table 1 and permutation 2.
        int nCaesarTbl = 0;
        int nSortTbl = 0;


        //解読で割り出した暗号化方式でデコード
        switch( nCombination )
        {
            case 0:
                nCaesarTbl = 0;
                nSortTbl = 0;
                break;
            case 1:
                nCaesarTbl = 0;
                nSortTbl = 1;
                break;
            case 2:
                nCaesarTbl = 0;
                nSortTbl = 2;
                break;
            case 3:
                nCaesarTbl = 0;
                nSortTbl = 3;
                break;
            case 4:
                nCaesarTbl = 1;
                nSortTbl = 0;
                break;
            case 5:
                nCaesarTbl = 1;
                nSortTbl = 1;
                break;
            case 6:
                nCaesarTbl = 1;
                nSortTbl = 2;
                break;
            case 7:
                nCaesarTbl = 1;
                nSortTbl = 3;
                break;
            case 8:
                nCaesarTbl = 2;
                nSortTbl = 0;
                break;
            case 9:
                nCaesarTbl = 2;
                nSortTbl = 1;
                break;
            case 10:
                nCaesarTbl = 2;
                nSortTbl = 2;
                break;
            case 11:
                nCaesarTbl = 2;
                nSortTbl = 3;
                break;
            case 12:
                nCaesarTbl = 3;
                nSortTbl = 0;
                break;
            case 13:
                nCaesarTbl = 3;
                nSortTbl = 1;
                break;
            case 14:
                nCaesarTbl = 3;
                nSortTbl = 2;
                break;
            case 15:
                nCaesarTbl = 3;
                nSortTbl = 3;
                break;
        }


        // Decoding applies the two steps in the reverse of the encoding order. Running the same
        // permutation again undoes it, because every permutation is built from disjoint swaps.
        if( bEncode == false )
        {
            // The permutation touches indexes up to 3 no matter what nLength is, so sBuf must hold
            // at least four characters.
            if( TranspositionCipher( nSortTbl, ref sBuf ) == false )
            {
                return false;
            }
            if( CaesarCipher( nCaesarTbl, ref sBuf, nLength, bEncode ) == false )
            {
                return false;
            }
        }
        else
        {
            if( CaesarCipher( nCaesarTbl, ref sBuf, nLength, bEncode ) == false )
            {
                return false;
            }
            if( TranspositionCipher( nSortTbl, ref sBuf ) == false )
            {
                return false;
            }
        }


        return true;
    }

    /// <summary>
    /// 文字列の並びを４種類の方法で変換する
    /// </summary>
    /// <param name="nTbl">指定されたテーブルで暗号化する</param>
    /// <param name="sBuf">対象文字の入った文字配列</param>
    private bool TranspositionCipher( int nTbl, ref char[] sBuf )
    {
        //範囲外のテーブル番号が入ったときは、暗号化を行わない
        if( nTbl < 0 || nTbl > 3 )
        {
            return false;
        }

        // Table 0 swaps the two ends, table 1 swaps the halves, table 2 swaps adjacent pairs and
        // table 3 swaps the middle two. For example, "ABCD" becomes "DBCA", "CDAB", "BADC" or
        // "ACBD".
        switch( nTbl )
        {
            case 0:
                SwapByte( ref sBuf, 0, 3 );
                break;
            case 1:
                SwapByte( ref sBuf, 0, 2 );
                SwapByte( ref sBuf, 1, 3 );
                break;
            case 2:
                SwapByte( ref sBuf, 0, 1 );
                SwapByte( ref sBuf, 2, 3 );
                break;
            case 3:
                SwapByte( ref sBuf, 1, 2 );
                break;
        }

        return true;
    }

    /// <summary>
    /// ３２ビット中の２バイトを交換する
    /// </summary>
    /// <param name="sBuff">対象文字列</param>
    /// <param name="nS">交換元１-1</param>
    /// <param name="nW">交換元１-2</param>
    private void SwapByte( ref char[] sBuff, int nS, int nW )
    {
        // Swaps two characters in place inside the caller's array.
        char cTemp;

        cTemp = sBuff[ nS ];
        sBuff[ nS ] = sBuff[ nW ];
        sBuff[ nW ] = cTemp;
    }
}
}
