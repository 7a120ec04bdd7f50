/*
 * Encrypts strings with DES into Base64 and back. Both the key and the IV are derived from the
 * same UTF-8 key string by ResizeBytesArray, so decryption needs the exact key string used to
 * encrypt.
 */
using System;
using System.Security.Cryptography;
using System.Text;
using System.IO;

namespace Serial
{
	class Cripter
	{
		internal static string EncryptString(string str, string key)
		{
			byte[] strBytes = System.Text.Encoding.UTF8.GetBytes(str);
			DESCryptoServiceProvider des = new DESCryptoServiceProvider();
			byte[] keyBytes = System.Text.Encoding.UTF8.GetBytes(key);
			// DES keys and IVs are 8 bytes, so the key bytes are fitted to that length.
			des.Key = ResizeBytesArray(keyBytes, des.Key.Length);
			des.IV = ResizeBytesArray(keyBytes, des.IV.Length);
			MemoryStream msEnc = new MemoryStream();
			ICryptoTransform ct = des.CreateEncryptor();
			CryptoStream csEnc = new CryptoStream(msEnc, ct, CryptoStreamMode.Write);
			csEnc.Write(strBytes, 0, strBytes.Length);
			// FlushFinalBlock writes the padded last block; reading msEnc before it would miss
			// that block.
			csEnc.FlushFinalBlock();
			byte[] enBytes = msEnc.ToArray();
			csEnc.Close();
			msEnc.Close();
			return Convert.ToBase64String(enBytes);
		}

		internal static string DecryptString(string str, string key)
		{
			DESCryptoServiceProvider des = new DESCryptoServiceProvider();
			byte[] keyBytes = System.Text.Encoding.UTF8.GetBytes(key);
			des.Key = ResizeBytesArray(keyBytes, des.Key.Length);
			des.IV = ResizeBytesArray(keyBytes, des.IV.Length);
			// Input that is not Base64 makes FromBase64String throw FormatException before any
			// decryption.
			byte[] enBytes = Convert.FromBase64String(str);
			MemoryStream msDes = new MemoryStream(enBytes);
			ICryptoTransform ct = des.CreateDecryptor();
			CryptoStream csDes = new CryptoStream(msDes, ct, CryptoStreamMode.Read);
			StreamReader srDes = new StreamReader(csDes, Encoding.UTF8);
			string retString = srDes.ReadToEnd();
			srDes.Close();
			csDes.Close();
			msDes.Close();
			return retString;
		}
		/// <summary>
		/// Shorter input is zero-padded. Longer input is folded by XORing byte i into position i
		/// mod newSize: a 10-byte key fitted to 8 has bytes 8 and 9 XORed into positions 0 and 1.
		/// </summary>
		static byte[] ResizeBytesArray(byte[] bytes, int newSize)
		{
			byte[] newBytes = new byte[newSize];
			if (bytes.Length <= newSize)
			{
				for (int i = 0; i < bytes.Length; i++)
				{
					newBytes[i] = bytes[i];
				}
			}
			else
			{
				int j = 0;
				for (int i = 0; i < bytes.Length; i++)
				{
					newBytes[j++] ^= bytes[i];
					if (j >= newBytes.Length)
						j = 0;
				}
			}
			return newBytes;
		}
	}
}
