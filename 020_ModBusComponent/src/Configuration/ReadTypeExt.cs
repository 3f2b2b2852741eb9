/*
 * Converts between ReadType values and text. Parse lowercases its input and matches it against a
 * fixed set of aliases, while ToString yields one display name per value. Every display name,
 * lowercased, is itself a Parse alias of the same value, so a Parse then ToString round trip turns
 * any accepted spelling into its display name, as the threshold entry settings do.
 */
namespace ModBusComponent.Configuration
{
    public static class ReadTypeExt
    {
        /// <summary>
        /// Parses a read type name; unknown names give C String HL.
        /// </summary>
        public static ReadType Parse(this string value)
        {
            // Null, empty or all-blank input is read as Word, not as the C String HL fallback used
            // for other unknown text.
            if (string.IsNullOrWhiteSpace(value))
            {
                value = "word";
            }
            // Lowercasing makes matching case-insensitive, so "Float HLR" and "FLOAT hlr" both
            // match; spaces are not trimmed, so "word " with a trailing space matches nothing and
            // falls to the default.
            value = value.ToLower();

            // Each alias appears in only one group, as C# forbids duplicate case labels. Space,
            // underscore and hyphen variants are listed one by one rather than normalized first,
            // so a new alias must be added in every spelling that should be accepted.
            switch (value)
            {
                // A bare "lh" selects this string layout, while a bare "hl" falls in the C String
                // HL group further down.
                case "c string lh":
                case "string lh":
                case "cstringlh":
                case "c_string_lh":
                case "c-string-lh":
                case "lh":
                case "string-lh":
                case "string_lh":
                case "cstring-lh":
                case "cstring_lh":
                case "c_string lh":
                case "c_string-lh":
                case "c-string lh":
                case "c-string_lh":
                case "c string-lh":
                case "c stringlh":
                case "c string_lh":
                    return ReadType.C_String_LH;

                // Naming just the type, as "double" or "d", gives the HL order.
                case "double":
                case "d":
                case "double hl":
                case "doublehl":
                case "double_hl":
                case "double-hl":
                case "d hl":
                case "dhl":
                case "d-hl":
                case "d_hl":
                    return ReadType.Double_HL;

                case "double lh":
                case "doublelh":
                case "double_lh":
                case "double-lh":
                case "d lh":
                case "dlh":
                case "d-lh":
                case "d_lh":
                    return ReadType.Double_LH;

                // "dword" and its variants map here, kept apart from the "d" aliases of Double_HL.
                case "double word":
                case "doubleword":
                case "double_word":
                case "double-word":
                case "double w":
                case "doublew":
                case "double_w":
                case "double-w":
                case "d word":
                case "dword":
                case "d_word":
                case "d-word":
                case "d w":
                case "d_w":
                case "d-w":
                    return ReadType.Double_Word;

                // As with double, plain "float" or "f" means HL.
                case "float":
                case "f":
                case "float hl":
                case "floathl":
                case "float_hl":
                case "float-hl":
                case "f hl":
                case "fhl":
                case "f-hl":
                case "f_hl":
                    return ReadType.Float_HL;

                case "float lh":
                case "floatlh":
                case "float_lh":
                case "float-lh":
                case "f lh":
                case "flh":
                case "f-lh":
                case "f_lh":
                    return ReadType.Float_LH;

                // The reverse marker may come after the type, as "float hlr", or before it, as
                // "reverse float" or "rfhl"; "fr" and "rf" are the short forms.
                case "float hlr":
                case "float reverse":
                case "float reverse hl":
                case "fr":
                case "float hl r":
                case "float hl reverse":
                case "floathlr":
                case "float_hl_r":
                case "float-hl-r":
                case "f hl r":
                case "fhlr":
                case "f-hl-r":
                case "f_hl_r":
                case "reverse float":
                case "rf":
                case "r float hl":
                case "reverse float hl":
                case "rfloathl":
                case "r_float_hl":
                case "r-float-hl":
                case "r f hl":
                case "rfhl":
                case "r-f-hl":
                case "r_f_hl":
                    return ReadType.Float_HL_Reverse;

                // This group has no bare "float reverse" alias; that text belongs to the HL
                // reverse group above.
                case "float lhr":
                case "float lh r":
                case "float lh reverse":
                case "floatlhr":
                case "float_lh_r":
                case "float-lh-r":
                case "f lh r":
                case "flhr":
                case "f-lh-r":
                case "f_lh_r":
                case "r float lh":
                case "r floatlh":
                case "r_float_lh":
                case "r-float-lh":
                case "r f lh":
                case "rflh":
                case "r-f-lh":
                case "r_f_lh":
                    return ReadType.Float_LH_Reverse;

                case "high byte":
                case "highbyte":
                case "high_byte":
                case "high-byte":
                case "h byte":
                case "hbyte":
                case "h_byte":
                case "h-byte":
                case "high b":
                case "highb":
                case "high_b":
                case "high-b":
                case "h b":
                case "hb":
                case "h_b":
                case "h-b":
                    return ReadType.High_Byte;

                case "low byte":
                case "lowbyte":
                case "low_byte":
                case "low-byte":
                case "l byte":
                case "lbyte":
                case "l_byte":
                case "l-byte":
                case "low b":
                case "lowb":
                case "low_b":
                case "low-b":
                case "l b":
                case "lb":
                case "l_b":
                case "l-b":
                    return ReadType.Low_Byte;

                // Only "word" and "w" map here, together with blank input rewritten at the top.
                case "word":
                case "w":
                    return ReadType.Word;

                case "c string":
                case "string":
                case "cstring":
                case "c_string":
                case "c-string":
                case "c string hl":
                case "string hl":
                case "cstringhl":
                case "c_string_hl":
                case "c-string-hl":
                case "hl":
                case "string-hl":
                case "string_hl":
                case "cstring-hl":
                case "cstring_hl":
                case "c_string hl":
                case "c_string-hl":
                case "c-string hl":
                case "c-string_hl":
                case "c string-hl":
                case "c stringhl":
                case "c string_hl":
                // Listing the C String HL aliases beside default shares one return; any text not
                // matched earlier, such as "int", ends here as C_String_HL.
                default:
                    return ReadType.C_String_HL;
            }
        }

        /// <summary>
        /// Returns the display name of the read type.
        /// </summary>
        public static string ToString(this ReadType value)
        {
            // Callers write ReadTypeExt.ToString(value) in full because an enum's own instance
            // ToString wins over an extension method in value.ToString(), which would give the
            // member name, such as "Float_HL_Reverse", rather than "Float HLR".
            switch (value)
            {
                case ReadType.C_String_LH:
                    return "C String LH";
                case ReadType.Double_HL:
                    return "Double HL";
                case ReadType.Float_HL:
                    return "Float HL";
                case ReadType.Float_HL_Reverse:
                    return "Float HLR";
                case ReadType.Double_LH:
                    return "Double LH";
                case ReadType.Float_LH:
                    return "Float LH";
                case ReadType.Float_LH_Reverse:
                    return "Float LHR";
                case ReadType.High_Byte:
                    return "High Byte";
                case ReadType.Low_Byte:
                    return "Low Byte";
                case ReadType.Word:
                    return "Word";
                case ReadType.Double_Word:
                    return "Double Word";
                // Values with no named case, such as an integer cast to ReadType, also return "C
                // String HL", which Parse turns back into C_String_HL.
                case ReadType.C_String_HL:
                default:
                    return "C String HL";
            }
        }
    }
}
