/*
 * Recognises Purolator barcodes in raw scanned data and rewrites them. IsPurolator checks a fixed
 * digit layout, then rejects the barcode if a configured FedEx or USPS relationship of length 34
 * could claim it. IfPurolatorThenDecodeAsPurolator reuses that test and, when it passes, turns
 * encoded digit pairs into letters and adds a PUROLATOR_ prefix.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Contracts.Data.Carrier {
    public static class PurolatorHelper {
        public static bool IsPurolator(IEnumerable<CarrierRelationship> relationships, string barcodeData) {
            // length is 34, all digits
            // the digit pairs at 0, 3 and 6 have to convert to letters

            if (string.IsNullOrEmpty(barcodeData))
                return false;

            // Each checked pair plus 64 must be a letter, so pairs 01–26 give A–Z and 33–58 give
            // a–z; for example, 01 at index 0 yields 'A'. The characters at indexes 2 and 5 sit
            // between the pairs and are not checked.
            if (barcodeData.Length == 34 && IsNumeric(barcodeData) &&
                char.IsLetter(ChrW(int.Parse(barcodeData.Substring(0, 2)) + 64)) &&
                char.IsLetter(ChrW(int.Parse(barcodeData.Substring(3, 2)) + 64)) &&
                char.IsLetter(ChrW(int.Parse(barcodeData.Substring(6, 2)) + 64))) {

                // make sure it isn't ending in 0000
                if (!barcodeData.EndsWith("0000") && (IsPossibleFedexConflict(relationships, barcodeData) || IsPossibleUspsConflict(relationships, barcodeData))) {
                    // Only a barcode that does not end in 0000 is tested for conflicts, so one
                    // ending in 0000 counts as Purolator regardless of FedEx or USPS
                    // relationships.
                    return false;
                }

                return true;
            }
            return false;
        }

        private static bool IsNumeric(string text) {
            if (string.IsNullOrEmpty(text))
                return false;

            for (int i = 0; i < text.Length; i++) {
                if (!char.IsNumber(text[i]))
                    return false;
            }
            return true;
        }

        /// <summary>
        /// Keeps the low 16 bits so the code fits a char. Callers pass 64 plus a two-digit number,
        /// which gives 64–163.
        /// </summary>
        private static char ChrW(int charCode) {
            return Convert.ToChar(charCode & 0xffff);
        }

        private static bool IsPossibleFedexConflict(IEnumerable<CarrierRelationship> relationships, string barcodeData) {
            return (Is34CharFedex(barcodeData) && CarrierRelationHelper.HasMatch(GetPossiblePurolatorFedexConflicts(relationships), barcodeData));
        }

        private static bool IsPossibleUspsConflict(IEnumerable<CarrierRelationship> relationships, string barcodeData) {
            return (Is34CharUsps(barcodeData) && CarrierRelationHelper.HasMatch(GetPossiblePurolatorUspsConflicts(relationships), barcodeData));
        }

        private static IEnumerable<CarrierRelationship> GetPossiblePurolatorFedexConflicts(IEnumerable<CarrierRelationship> relationships) {
            // Only relationships coded FEX or FEXG (ignoring case) with a fixed IdSize of 34 can
            // conflict.
            return relationships.Where(r => (string.Equals(r.Code, "FEX", StringComparison.OrdinalIgnoreCase) || string.Equals(r.Code, "FEXG", StringComparison.OrdinalIgnoreCase)) && (r.IdSize.HasValue && r.IdSize.Value == 34));
        }

        private static IEnumerable<CarrierRelationship> GetPossiblePurolatorUspsConflicts(IEnumerable<CarrierRelationship> relationships) {
            return relationships.Where(r => string.Equals(r.Code, "USPS", StringComparison.OrdinalIgnoreCase) && (r.IdSize.HasValue && r.IdSize.Value == 34));
        }

        public static bool IfPurolatorThenDecodeAsPurolator(IEnumerable<CarrierRelationship> relationships, string barcodeData, out string decodedPurolator) {
            // the digit pairs at 9, 11 and 13 are converted to letters unless position 9 holds a '9'

            decodedPurolator = null;

            if (IsPurolator(relationships, barcodeData)) {
                decodedPurolator = barcodeData;
                // A '9' at index 9 leaves the barcode unchanged apart from the prefix.
                if (barcodeData[9] != '9') {
                    char replaceWithChar1 = ChrW(int.Parse(barcodeData.Substring(9, 2)) + 64);
                    char replaceWithChar2 = ChrW(int.Parse(barcodeData.Substring(11, 2)) + 64);
                    char replaceWithChar3 = ChrW(int.Parse(barcodeData.Substring(13, 2)) + 64);

                    // decodedPurolator already holds the raw barcode at this point, so on this
                    // false return the out value is the undecoded barcode, not null.
                    if (!char.IsLetter(replaceWithChar1) || !char.IsLetter(replaceWithChar2) || !char.IsLetter(replaceWithChar3)) {
                        return false;
                    }
                    // The result is 9 kept characters, then "94", then 3 letters, then 19
                    // characters from index 15, then "0", so the length stays 34. For example,
                    // pairs 01, 02 and 03 at indexes 9–14 become "94ABC".
                    decodedPurolator = barcodeData.Substring(0, 9) + "94" + replaceWithChar1 + replaceWithChar2 + replaceWithChar3 + barcodeData.Substring(15) + "0";
                }

                decodedPurolator = "PUROLATOR_" + decodedPurolator;
                return true;
            }
            return false;
        }

        private static bool Is34CharFedex(string strValue) {
            // Computes a check digit over indexes 32 down to 20, with weights cycling 1, 3, 7. The
            // digit at index 33 must equal (sum mod 11) mod 10; for example, a sum of 54 gives 10
            // and then 0.
            int iMultiplyOffset = 1;
            int iWeightedSum = 0;

            for (int iPosition = 32; iPosition >= 20; iPosition--) {
                iWeightedSum = iWeightedSum + (int.Parse(strValue.Substring(iPosition, 1)) * iMultiplyOffset);
                if (iMultiplyOffset == 1)
                    iMultiplyOffset = 3;
                else if (iMultiplyOffset == 3)
                    iMultiplyOffset = 7;
                else if (iMultiplyOffset == 7)
                    iMultiplyOffset = 1;
            }

            if ((iWeightedSum % 11) % 10 != int.Parse(strValue.Substring(33, 1)))
                return false;

            return true;
        }

        private static bool Is34CharUsps(string value) {
            return false;
        }
    }
}
