/*
 * Finds each \MacroValue followed by digits in a text and returns the distinct numbers, in no
 * guaranteed order, since they are collected in a HashSet.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace FanucBackupComponent
{
    public static class StringMethods
    {
        public static List<int> MacroVariableValueList(string parseText)
        {
            HashSet<int> results = new HashSet<int>();
            // Search for the first location of a \MacroValue
            string baseSearch = @"\MacroValue";
            int foundIndex = 0;
            int variableLengthSearch = 1;
            if (String.IsNullOrWhiteSpace(parseText))
            {
                return results.ToList<int>();
            }

            foundIndex = parseText.IndexOf(baseSearch);
            while (foundIndex != -1)
            {
                // Find the first non-numeric value following the search index
                while (parseText.Length > (foundIndex + baseSearch.Length + variableLengthSearch) && Char.IsNumber(parseText[foundIndex + baseSearch.Length + variableLengthSearch]))
                {
                    variableLengthSearch++;
                }
                // This is only true when the prefix ends the text with nothing after it; the
                // search stops there and returns what it has found so far.
                if (foundIndex + baseSearch.Length + variableLengthSearch > parseText.Length)
                {
                    return results.ToList<int>();
                }
                int parsedValue;
                if (Int32.TryParse(parseText.Substring(foundIndex + baseSearch.Length, variableLengthSearch), out parsedValue))
                {
                    results.Add(parsedValue);
                }
                // Searching resumes just past the digits that were read.
                foundIndex = parseText.IndexOf(baseSearch, foundIndex + baseSearch.Length + variableLengthSearch);
                variableLengthSearch = 1;
            }

            return results.ToList<int>();
        }
    }
}
