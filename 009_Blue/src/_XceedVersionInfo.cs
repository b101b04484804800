/*
 * Holds the base version, the full four-part version and a public key as compile-time constants.
 */
using System;

internal class _XceedVersionInfo
{
  public const string BaseVersion = "2.2";
  public const string Version     = "2.2.107.0";

  /// <summary>
  /// The string pieces are joined at compile time into one constant.
  /// </summary>
  public const string PublicKey =
    "002400000480000094000000060200000024000052534131000400000100010" +
    "071E9D3E8FB4B521B04EA8F76D94C5FE657793FF51E88DD9DD1AD6D056525454" +
    "770A74B63478A1B63ED2AD979E65BEE25DE44BA686242CE430F0C7DF1475C18B" +
    "EB5467555F740961A969E5E411CA4567C73B471F32815041356C9A106309D46E" +
    "F9F232CB4BB0B0746475B5DB8CE1D4FCF17D99A80A0F7205DFD03D43B109583C2";
} // class _XceedVersionInfo
