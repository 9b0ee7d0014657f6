/*
 * Two static hashtables shared across the assembly, both null until assigned.
 */
using System.Collections;

internal class LookupTables {
internal static Hashtable FirstTable;
internal static Hashtable SecondTable;
}
