/*
 * Holds eleven string-to-integer lookup tables as static fields, so one set of tables is shared by
 * all code in the assembly.
 */
using System.Windows.Forms;
using System.Resources;
using System.Security;
using Syncfusion.Runtime.Serialization;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.GridHelperClasses;
using System.Collections.Generic;

internal class IdLookups
{
    /// <summary>
    /// These fields have no initializer, so each stays null until it is assigned.
    /// </summary>
    static internal Dictionary<string, int> Lookup1;
    static internal Dictionary<string, int> Lookup2;
    static internal Dictionary<string, int> Lookup3;
    static internal Dictionary<string, int> Lookup4;
    static internal Dictionary<string, int> Lookup5;
    static internal Dictionary<string, int> Lookup6;
    static internal Dictionary<string, int> Lookup7;
    static internal Dictionary<string, int> Lookup8;
    static internal Dictionary<string, int> Lookup9;
    static internal Dictionary<string, int> Lookup10;
    static internal Dictionary<string, int> Lookup11;
}
