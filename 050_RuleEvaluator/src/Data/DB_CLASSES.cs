/*
 * Maps two tables for LINQ to SQL: ObjectDB stands for rows of dbo.Objects and TimeFrameDB for
 * rows of dbo.TimeFrames, each property bound to a column by its Column attribute and the private
 * field named as Storage. Every setter follows one pattern: it returns early when the new value
 * equals the stored one, otherwise raises PropertyChanging, writes the field, then raises
 * PropertyChanged with the property's name. A DataContext tracking these objects can use these
 * events to notice edits before saving. The two classes share no state; each has its own static
 * args instance and its own events.
 */
namespace RuleEvaluator.Data
{
    using System;
    using System.ComponentModel;
    using System.Data.Linq.Mapping;

    /// <summary>
    /// Binds the class to the dbo.Objects table; LINQ to SQL builds instances when rows are read
    /// and uses the Column-mapped properties when rows are written.
    /// </summary>
    [Table(Name = "dbo.Objects")]
    public class ObjectDB : INotifyPropertyChanging, INotifyPropertyChanged
    {
        /// <summary>
        /// One args object with an empty property name is reused by every PropertyChanging raise in
        /// this class, so listeners learn only that some property is about to change, never which
        /// one, and no object is allocated per set.
        /// </summary>
        private static PropertyChangingEventArgs emptyChangingEventArgs = new PropertyChangingEventArgs(String.Empty);

        /// <summary>
        /// LINQ to SQL reads and writes these fields directly through the Storage names, which
        /// bypasses the setters and so raises no change events while loading.
        /// </summary>
        private int _onumber;
        private Nullable<int> _Otype;
        private string _Tobject;
        private string _Odescp;
        private Nullable<int> _Enabled;
        private Nullable<int> _Monitored;
        private Nullable<int> _Monitort;
        private Nullable<int> _Corlt;
        private Nullable<int> _Mtype;
        private Nullable<int> _Ctype;
        private string _Robject;
        private Nullable<System.DateTime> _Objecttime;
        private Nullable<int> _Reportt;
        private string _ObjectCount;
        private Nullable<int> _Olevel;
        private string _Tname;

        /// <summary>
        /// Leaves every field at its default: onumber is 0 and every other column value is null
        /// until set or loaded.
        /// </summary>
        public ObjectDB()
        {
        }

        /// <summary>
        /// Primary key from an IDENTITY column: IsDbGenerated means the database picks the value on
        /// insert, and AutoSync.OnInsert makes LINQ to SQL copy it back into _onumber afterwards,
        /// so before insert the key is 0 unless assigned.
        /// </summary>
        [Column(Storage = "_onumber", AutoSync = AutoSync.OnInsert, DbType = "Int NOT NULL IDENTITY", IsPrimaryKey = true, IsDbGenerated = true)]
        public int onumber
        {
            get { return this._onumber; }
            set
            {
                // Skipping equal values means assigning the current number again raises no events,
                // so no edit is signalled when nothing changed.
                if (this._onumber != value)
                {
                    // Changing fires before the field is written so a listener still sees the old
                    // value; Changed fires after, with the name, so listeners can read the new
                    // one.
                    this.SendPropertyChanging();
                    this._onumber = value;
                    this.SendPropertyChanged("onumber");
                }
            }
        }

        [Column(Storage = "_Otype", DbType = "Int")]
        public Nullable<int> Otype
        {
            get { return this._Otype; }
            set
            {
                // Lifted comparison on int?: null against null counts as equal and raises nothing,
                // while null to 5 or 5 to 6 counts as a change.
                if (this._Otype != value)
                {
                    this.SendPropertyChanging();
                    this._Otype = value;
                    this.SendPropertyChanged("Otype");
                }
            }
        }

        [Column(Storage = "_Tobject", DbType = "NVarChar(MAX)")]
        public string Tobject
        {
            get { return this._Tobject; }
            set
            {
                // String != compares contents ordinally, not references: assigning an equal copy
                // of the current text does nothing, but null and empty string count as different.
                if (this._Tobject != value)
                {
                    this.SendPropertyChanging();
                    this._Tobject = value;
                    this.SendPropertyChanged("Tobject");
                }
            }
        }

        [Column(Storage = "_Odescp", DbType = "NVarChar(MAX)")]
        public string Odescp
        {
            get { return this._Odescp; }
            set
            {
                if (this._Odescp != value)
                {
                    this.SendPropertyChanging();
                    this._Odescp = value;
                    this.SendPropertyChanged("Odescp");
                }
            }
        }

        [Column(Storage = "_Enabled", DbType = "Int")]
        public Nullable<int> Enabled
        {
            get { return this._Enabled; }
            set
            {
                if (this._Enabled != value)
                {
                    this.SendPropertyChanging();
                    this._Enabled = value;
                    this.SendPropertyChanged("Enabled");
                }
            }
        }

        [Column(Storage = "_Monitored", DbType = "Int")]
        public Nullable<int> Monitored
        {
            get { return this._Monitored; }
            set
            {
                if (this._Monitored != value)
                {
                    this.SendPropertyChanging();
                    this._Monitored = value;
                    this.SendPropertyChanged("Monitored");
                }
            }
        }

        [Column(Storage = "_Monitort", DbType = "Int")]
        public Nullable<int> Monitort
        {
            get { return this._Monitort; }
            set
            {
                if (this._Monitort != value)
                {
                    this.SendPropertyChanging();
                    this._Monitort = value;
                    this.SendPropertyChanged("Monitort");
                }
            }
        }

        [Column(Storage = "_Corlt", DbType = "Int")]
        public Nullable<int> Corlt
        {
            get { return this._Corlt; }
            set
            {
                if (this._Corlt != value)
                {
                    this.SendPropertyChanging();
                    this._Corlt = value;
                    this.SendPropertyChanged("Corlt");
                }
            }
        }

        [Column(Storage = "_Mtype", DbType = "Int")]
        public Nullable<int> Mtype
        {
            get { return this._Mtype; }
            set
            {
                if (this._Mtype != value)
                {
                    this.SendPropertyChanging();
                    this._Mtype = value;
                    this.SendPropertyChanged("Mtype");
                }
            }
        }

        [Column(Storage = "_Ctype", DbType = "Int")]
        public Nullable<int> Ctype
        {
            get { return this._Ctype; }
            set
            {
                if (this._Ctype != value)
                {
                    this.SendPropertyChanging();
                    this._Ctype = value;
                    this.SendPropertyChanged("Ctype");
                }
            }
        }

        [Column(Storage = "_Robject", DbType = "NVarChar(MAX)")]
        public string Robject
        {
            get { return this._Robject; }
            set
            {
                if (this._Robject != value)
                {
                    this.SendPropertyChanging();
                    this._Robject = value;
                    this.SendPropertyChanged("Robject");
                }
            }
        }

        [Column(Storage = "_Objecttime", DbType = "DateTime")]
        public Nullable<System.DateTime> Objecttime
        {
            get { return this._Objecttime; }
            set
            {
                // DateTime? equality compares ticks and ignores Kind, so a UTC and a local value
                // with the same ticks count as equal and the second assignment raises no events.
                if (this._Objecttime != value)
                {
                    this.SendPropertyChanging();
                    this._Objecttime = value;
                    this.SendPropertyChanged("Objecttime");
                }
            }
        }

        [Column(Storage = "_Reportt", DbType = "Int")]
        public Nullable<int> Reportt
        {
            get { return this._Reportt; }
            set
            {
                if (this._Reportt != value)
                {
                    this.SendPropertyChanging();
                    this._Reportt = value;
                    this.SendPropertyChanged("Reportt");
                }
            }
        }

        [Column(Storage = "_ObjectCount", DbType = "NVarChar(MAX)")]
        public string ObjectCount
        {
            get { return this._ObjectCount; }
            set
            {
                if (this._ObjectCount != value)
                {
                    this.SendPropertyChanging();
                    this._ObjectCount = value;
                    this.SendPropertyChanged("ObjectCount");
                }
            }
        }

        [Column(Storage = "_Olevel", DbType = "Int")]
        public Nullable<int> Olevel
        {
            get { return this._Olevel; }
            set
            {
                if (this._Olevel != value)
                {
                    this.SendPropertyChanging();
                    this._Olevel = value;
                    this.SendPropertyChanged("Olevel");
                }
            }
        }

        [Column(Storage = "_Tname", DbType = "NVarChar(MAX)")]
        public string Tname
        {
            get { return this._Tname; }
            set
            {
                if (this._Tname != value)
                {
                    this.SendPropertyChanging();
                    this._Tname = value;
                    this.SendPropertyChanged("Tname");
                }
            }
        }

        /// <summary>
        /// Raised with the shared empty-name args just before any mapped property's field is
        /// overwritten.
        /// </summary>
        public event PropertyChangingEventHandler PropertyChanging;

        /// <summary>
        /// Raised after the field is overwritten, carrying the name of the property that changed.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Raises PropertyChanging only when a handler is attached. Being protected virtual, a
        /// subclass can override it to alter or suppress the notice for every setter at once.
        /// </summary>
        protected virtual void SendPropertyChanging()
        {
            if (this.PropertyChanging != null)
            {
                this.PropertyChanging(this, emptyChangingEventArgs);
            }
        }

        /// <summary>
        /// Allocates fresh args per call holding the name each setter passes, which matches that
        /// setter's property.
        /// </summary>
        protected virtual void SendPropertyChanged(string propertyName)
        {
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }
    }
}

namespace RuleEvaluator.Data
{
    using System;
    using System.ComponentModel;
    using System.Data.Linq.Mapping;

    /// <summary>
    /// Binds the class to dbo.TimeFrames; it repeats the pattern of ObjectDB but has no link to it
    /// in this code.
    /// </summary>
    [Table(Name = "dbo.TimeFrames")]
    public class TimeFrameDB : INotifyPropertyChanging, INotifyPropertyChanged
    {
        /// <summary>
        /// Separate from ObjectDB's instance of the same kind; reused for every PropertyChanging
        /// raised by this class.
        /// </summary>
        private static PropertyChangingEventArgs emptyChangingEventArgs = new PropertyChangingEventArgs(String.Empty);

        private int _tnumber;
        private string _Name;
        private string _Description;
        /// <summary>
        /// Sdate, Edate, Stime and Etime are each nullable DateTime columns; null means the column
        /// held NULL or the field was never set.
        /// </summary>
        private Nullable<System.DateTime> _Sdate;
        private Nullable<System.DateTime> _Edate;
        private string _Days;
        private Nullable<System.DateTime> _Stime;
        private Nullable<System.DateTime> _Etime;
        private string _TimeZone;

        /// <summary>
        /// tnumber starts at 0 and every other field at null, TimeZone included, until a row is
        /// loaded or values are assigned.
        /// </summary>
        public TimeFrameDB()
        {
        }

        /// <summary>
        /// Database-generated key as in ObjectDB: the insert fills it and AutoSync.OnInsert writes
        /// the generated value back into _tnumber.
        /// </summary>
        [Column(Storage = "_tnumber", AutoSync = AutoSync.OnInsert, DbType = "Int NOT NULL IDENTITY", IsPrimaryKey = true, IsDbGenerated = true)]
        public int tnumber
        {
            get { return this._tnumber; }
            set
            {
                if (this._tnumber != value)
                {
                    this.SendPropertyChanging();
                    this._tnumber = value;
                    this.SendPropertyChanged("tnumber");
                }
            }
        }

        [Column(Storage = "_Name", DbType = "NVarChar(MAX)")]
        public string Name
        {
            get { return this._Name; }
            set
            {
                if (this._Name != value)
                {
                    this.SendPropertyChanging();
                    this._Name = value;
                    this.SendPropertyChanged("Name");
                }
            }
        }

        [Column(Storage = "_Description", DbType = "NVarChar(MAX)")]
        public string Description
        {
            get { return this._Description; }
            set
            {
                if (this._Description != value)
                {
                    this.SendPropertyChanging();
                    this._Description = value;
                    this.SendPropertyChanged("Description");
                }
            }
        }

        [Column(Storage = "_Sdate", DbType = "DateTime")]
        public Nullable<System.DateTime> Sdate
        {
            get { return this._Sdate; }
            set
            {
                // Same guard as elsewhere: setting the current date again, or null over null,
                // raises neither event.
                if (this._Sdate != value)
                {
                    this.SendPropertyChanging();
                    this._Sdate = value;
                    this.SendPropertyChanged("Sdate");
                }
            }
        }

        [Column(Storage = "_Edate", DbType = "DateTime")]
        public Nullable<System.DateTime> Edate
        {
            get { return this._Edate; }
            set
            {
                if (this._Edate != value)
                {
                    this.SendPropertyChanging();
                    this._Edate = value;
                    this.SendPropertyChanged("Edate");
                }
            }
        }

        [Column(Storage = "_Days", DbType = "NVarChar(MAX)")]
        public string Days
        {
            get { return this._Days; }
            set
            {
                // Days is free text; the setter compares content only and does not check its
                // format.
                if (this._Days != value)
                {
                    this.SendPropertyChanging();
                    this._Days = value;
                    this.SendPropertyChanged("Days");
                }
            }
        }

        [Column(Storage = "_Stime", DbType = "DateTime")]
        public Nullable<System.DateTime> Stime
        {
            get { return this._Stime; }
            set
            {
                if (this._Stime != value)
                {
                    this.SendPropertyChanging();
                    this._Stime = value;
                    this.SendPropertyChanged("Stime");
                }
            }
        }

        [Column(Storage = "_Etime", DbType = "DateTime")]
        public Nullable<System.DateTime> Etime
        {
            get { return this._Etime; }
            set
            {
                if (this._Etime != value)
                {
                    this.SendPropertyChanging();
                    this._Etime = value;
                    this.SendPropertyChanged("Etime");
                }
            }
        }

        /// <summary>
        /// Unlike the other string columns, this mapping marks the column NOT NULL through
        /// CanBeNull = false; the setter still accepts null, so the rule is declared only in the
        /// mapping.
        /// </summary>
        [Column(Storage = "_TimeZone", DbType = "NVarChar(100)", CanBeNull = false)]
        public string TimeZone
        {
            get { return this._TimeZone; }
            set
            {
                if (this._TimeZone != value)
                {
                    this.SendPropertyChanging();
                    this._TimeZone = value;
                    this.SendPropertyChanged("TimeZone");
                }
            }
        }

        public event PropertyChangingEventHandler PropertyChanging;

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Same behaviour as ObjectDB's SendPropertyChanging, but raises this class's own event
        /// with its own shared args.
        /// </summary>
        protected virtual void SendPropertyChanging()
        {
            if (this.PropertyChanging != null)
            {
                this.PropertyChanging(this, emptyChangingEventArgs);
            }
        }

        /// <summary>
        /// Builds new args naming the changed property and raises PropertyChanged only if a handler
        /// is attached.
        /// </summary>
        protected virtual void SendPropertyChanged(string propertyName)
        {
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
