using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Base of the activities that work on a value: the value they take.
    /// </summary>
    public class BaseActivityWithValue : BaseActivity
    {
        public BaseActivityWithValue()
        {
        }

        [Browsable(false)]
        public string Value { get; set; }
    }
}
