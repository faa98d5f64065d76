namespace eyeShareService.DataEntities {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    [global::System.Serializable()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    [global::System.ComponentModel.ToolboxItem(true)]
    [global::System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema")]
    [global::System.Xml.Serialization.XmlRootAttribute("dsAccount")]
    [global::System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")]
    public class dsAccount : global::System.Data.DataSet {
        public delegate void AccountsRowChangeEventHandler(object sender, AccountsRowChangeEvent e);
        
        private AccountsDataTable tableAccounts;
        private global::System.Data.SchemaSerializationMode _schemaSerializationMode = global::System.Data.SchemaSerializationMode.IncludeSchema;
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public dsAccount() {
            this.BeginInit();
            this.InitClass();
            global::System.ComponentModel.CollectionChangeEventHandler schemaChangedHandler1 = new global::System.ComponentModel.CollectionChangeEventHandler(this.SchemaChanged);
            base.Tables.CollectionChanged += schemaChangedHandler1;
            base.Relations.CollectionChanged += schemaChangedHandler1;
            this.EndInit();
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected dsAccount(global::System.Runtime.Serialization.SerializationInfo info, global::System.Runtime.Serialization.StreamingContext context) : 
                base(info, context, false) {
            if ((this.IsBinarySerialized(info, context) == true)) {
                this.InitVars(false);
                global::System.ComponentModel.CollectionChangeEventHandler schemaChangedHandler1 = new global::System.ComponentModel.CollectionChangeEventHandler(this.SchemaChanged);
                this.Tables.CollectionChanged += schemaChangedHandler1;
                this.Relations.CollectionChanged += schemaChangedHandler1;
                return;
            }
            string strSchema = ((string)(info.GetValue("XmlSchema", typeof(string))));
            if ((this.DetermineSchemaSerializationMode(info, context) == global::System.Data.SchemaSerializationMode.IncludeSchema)) {
                global::System.Data.DataSet ds = new global::System.Data.DataSet();
                ds.ReadXmlSchema(new global::System.Xml.XmlTextReader(new global::System.IO.StringReader(strSchema)));
                if ((ds.Tables["Accounts"] != null)) {
                    base.Tables.Add(new AccountsDataTable(ds.Tables["Accounts"]));
                }
                this.DataSetName = ds.DataSetName;
                this.Prefix = ds.Prefix;
                this.Namespace = ds.Namespace;
                this.Locale = ds.Locale;
                this.CaseSensitive = ds.CaseSensitive;
                this.EnforceConstraints = ds.EnforceConstraints;
                this.Merge(ds, false, global::System.Data.MissingSchemaAction.Add);
                this.InitVars();
            }
            else {
                this.ReadXmlSchema(new global::System.Xml.XmlTextReader(new global::System.IO.StringReader(strSchema)));
            }
            this.GetSerializationData(info, context);
            global::System.ComponentModel.CollectionChangeEventHandler schemaChangedHandler = new global::System.ComponentModel.CollectionChangeEventHandler(this.SchemaChanged);
            base.Tables.CollectionChanged += schemaChangedHandler;
            this.Relations.CollectionChanged += schemaChangedHandler;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public AccountsDataTable Accounts {
            get {
                return this.tableAccounts;
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.ComponentModel.Browsable(true)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Visible)]
        public override global::System.Data.SchemaSerializationMode SchemaSerializationMode {
            get {
                return this._schemaSerializationMode;
            }
            set {
                this._schemaSerializationMode = value;
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public new global::System.Data.DataTableCollection Tables {
            get {
                return base.Tables;
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public new global::System.Data.DataRelationCollection Relations {
            get {
                return base.Relations;
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void InitializeDerivedDataSet() {
            this.BeginInit();
            this.InitClass();
            this.EndInit();
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override global::System.Data.DataSet Clone() {
            dsAccount cln = ((dsAccount)(base.Clone()));
            cln.InitVars();
            cln.SchemaSerializationMode = this.SchemaSerializationMode;
            return cln;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override bool ShouldSerializeTables() {
            return false;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override bool ShouldSerializeRelations() {
            return false;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void ReadXmlSerializable(global::System.Xml.XmlReader reader) {
            if ((this.DetermineSchemaSerializationMode(reader) == global::System.Data.SchemaSerializationMode.IncludeSchema)) {
                this.Reset();
                global::System.Data.DataSet ds = new global::System.Data.DataSet();
                ds.ReadXml(reader);
                if ((ds.Tables["Accounts"] != null)) {
                    base.Tables.Add(new AccountsDataTable(ds.Tables["Accounts"]));
                }
                this.DataSetName = ds.DataSetName;
                this.Prefix = ds.Prefix;
                this.Namespace = ds.Namespace;
                this.Locale = ds.Locale;
                this.CaseSensitive = ds.CaseSensitive;
                this.EnforceConstraints = ds.EnforceConstraints;
                this.Merge(ds, false, global::System.Data.MissingSchemaAction.Add);
                this.InitVars();
            }
            else {
                this.ReadXml(reader);
                this.InitVars();
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override global::System.Xml.Schema.XmlSchema GetSchemaSerializable() {
            global::System.IO.MemoryStream stream = new global::System.IO.MemoryStream();
            this.WriteXmlSchema(new global::System.Xml.XmlTextWriter(stream, null));
            stream.Position = 0;
            return global::System.Xml.Schema.XmlSchema.Read(new global::System.Xml.XmlTextReader(stream), null);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        internal void InitVars() {
            this.InitVars(true);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        internal void InitVars(bool initTable) {
            this.tableAccounts = ((AccountsDataTable)(base.Tables["Accounts"]));
            if ((initTable == true)) {
                if ((this.tableAccounts != null)) {
                    this.tableAccounts.InitVars();
                }
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void InitClass() {
            this.DataSetName = "dsAccount";
            this.Prefix = "";
            this.Namespace = "http://tempuri.org/dsAccount.xsd";
            this.EnforceConstraints = true;
            this.SchemaSerializationMode = global::System.Data.SchemaSerializationMode.IncludeSchema;
            this.tableAccounts = new AccountsDataTable();
            base.Tables.Add(this.tableAccounts);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private bool ShouldSerializeAccounts() {
            return false;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void SchemaChanged(object sender, global::System.ComponentModel.CollectionChangeEventArgs e) {
            if ((e.Action == global::System.ComponentModel.CollectionChangeAction.Remove)) {
                this.InitVars();
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public static global::System.Xml.Schema.XmlSchemaComplexType GetTypedDataSetSchema(global::System.Xml.Schema.XmlSchemaSet xs) {
            dsAccount ds = new dsAccount();
            global::System.Xml.Schema.XmlSchemaComplexType type = new global::System.Xml.Schema.XmlSchemaComplexType();
            global::System.Xml.Schema.XmlSchemaSequence sequence = new global::System.Xml.Schema.XmlSchemaSequence();
            global::System.Xml.Schema.XmlSchemaAny any = new global::System.Xml.Schema.XmlSchemaAny();
            any.Namespace = ds.Namespace;
            sequence.Items.Add(any);
            type.Particle = sequence;
            global::System.Xml.Schema.XmlSchema dsSchema = ds.GetSchemaSerializable();
            if (xs.Contains(dsSchema.TargetNamespace)) {
                global::System.IO.MemoryStream s1 = new global::System.IO.MemoryStream();
                global::System.IO.MemoryStream s2 = new global::System.IO.MemoryStream();
                try {
                    global::System.Xml.Schema.XmlSchema schema = null;
                    dsSchema.Write(s1);
                    for (global::System.Collections.IEnumerator schemas = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator(); schemas.MoveNext(); ) {
                        schema = ((global::System.Xml.Schema.XmlSchema)(schemas.Current));
                        s2.SetLength(0);
                        schema.Write(s2);
                        if ((s1.Length == s2.Length)) {
                            s1.Position = 0;
                            s2.Position = 0;
                            for (; ((s1.Position != s1.Length) 
                                        && (s1.ReadByte() == s2.ReadByte())); ) {
                                ;
                            }
                            if ((s1.Position == s1.Length)) {
                                return type;
                            }
                        }
                    }
                }
                finally {
                    if ((s1 != null)) {
                        s1.Close();
                    }
                    if ((s2 != null)) {
                        s2.Close();
                    }
                }
            }
            xs.Add(dsSchema);
            return type;
        }
        
        /// <summary>
        ///Represents the strongly named DataTable class.
        ///</summary>
        [global::System.Serializable()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        [global::System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")]
        public class AccountsDataTable : global::System.Data.TypedTableBase<AccountsRow> {
            
            private global::System.Data.DataColumn columnUnumber;
            
            private global::System.Data.DataColumn columnUname;
            
            private global::System.Data.DataColumn columnFName;
            
            private global::System.Data.DataColumn columnLName;
            
            private global::System.Data.DataColumn columnEmail;
            
            private global::System.Data.DataColumn columnPnumber1;
            
            private global::System.Data.DataColumn columnPnumber2;
            
            private global::System.Data.DataColumn columnDescp;
            
            private global::System.Data.DataColumn columnRole;
            
            private global::System.Data.DataColumn columnPassword1;
            
            private global::System.Data.DataColumn columnDeleted;
            
            private global::System.Data.DataColumn columnAllowsmsgw;
            
            private global::System.Data.DataColumn columnSkypeuser;
            
            private global::System.Data.DataColumn columnMsnuser;
            
            private global::System.Data.DataColumn columnIcquser;
            
            private global::System.Data.DataColumn columnAoluser;
            
            private global::System.Data.DataColumn columnModulenumber;
            
            private global::System.Data.DataColumn columnGetalerts;
            
            private global::System.Data.DataColumn columnCurrentTAG;
            
            private global::System.Data.DataColumn columnTagReset;
            
            private global::System.Data.DataColumn columnSMSLength;
            
            private global::System.Data.DataColumn columnSite;
            
            private global::System.Data.DataColumn columnDashboardMode;
            
            private global::System.Data.DataColumn columnUserColor;
            
            private global::System.Data.DataColumn columnSitesInCycleRotation;
            
            private global::System.Data.DataColumn columnSecondsPauseCycle;
            
            private global::System.Data.DataColumn columnTableRowsMultiSitePage;
            
            private global::System.Data.DataColumn columnTableRowsDefaultPage;
            
            private global::System.Data.DataColumn columnActiveDirectoryID;
            
            private global::System.Data.DataColumn columnHomePhoneNumber;
            
            private global::System.Data.DataColumn columnWorkPhoneNumber;
            
            private global::System.Data.DataColumn columnMobilePhoneNumber;
            
            private global::System.Data.DataColumn columnOffice;
            
            private global::System.Data.DataColumn columnEmployeeNumber;
            
            private global::System.Data.DataColumn columnSiteName;
            
            private global::System.Data.DataColumn columnZoneName;
            
            private global::System.Data.DataColumn columnZoneTime;
            
            private global::System.Data.DataColumn columnFullName;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AccountsDataTable() {
                this.TableName = "Accounts";
                this.BeginInit();
                this.InitClass();
                this.EndInit();
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal AccountsDataTable(global::System.Data.DataTable table) {
                this.TableName = table.TableName;
                if ((table.CaseSensitive != table.DataSet.CaseSensitive)) {
                    this.CaseSensitive = table.CaseSensitive;
                }
                if ((table.Locale.ToString() != table.DataSet.Locale.ToString())) {
                    this.Locale = table.Locale;
                }
                if ((table.Namespace != table.DataSet.Namespace)) {
                    this.Namespace = table.Namespace;
                }
                this.Prefix = table.Prefix;
                this.MinimumCapacity = table.MinimumCapacity;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected AccountsDataTable(global::System.Runtime.Serialization.SerializationInfo info, global::System.Runtime.Serialization.StreamingContext context) : 
                    base(info, context) {
                this.InitVars();
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn UnumberColumn {
                get {
                    return this.columnUnumber;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn UnameColumn {
                get {
                    return this.columnUname;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn FNameColumn {
                get {
                    return this.columnFName;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LNameColumn {
                get {
                    return this.columnLName;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn EmailColumn {
                get {
                    return this.columnEmail;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Pnumber1Column {
                get {
                    return this.columnPnumber1;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Pnumber2Column {
                get {
                    return this.columnPnumber2;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn DescpColumn {
                get {
                    return this.columnDescp;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn RoleColumn {
                get {
                    return this.columnRole;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Password1Column {
                get {
                    return this.columnPassword1;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn DeletedColumn {
                get {
                    return this.columnDeleted;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AllowsmsgwColumn {
                get {
                    return this.columnAllowsmsgw;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn SkypeuserColumn {
                get {
                    return this.columnSkypeuser;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn MsnuserColumn {
                get {
                    return this.columnMsnuser;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn IcquserColumn {
                get {
                    return this.columnIcquser;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AoluserColumn {
                get {
                    return this.columnAoluser;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ModulenumberColumn {
                get {
                    return this.columnModulenumber;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GetalertsColumn {
                get {
                    return this.columnGetalerts;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn CurrentTAGColumn {
                get {
                    return this.columnCurrentTAG;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn TagResetColumn {
                get {
                    return this.columnTagReset;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn SMSLengthColumn {
                get {
                    return this.columnSMSLength;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn SiteColumn {
                get {
                    return this.columnSite;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn DashboardModeColumn {
                get {
                    return this.columnDashboardMode;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn UserColorColumn {
                get {
                    return this.columnUserColor;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn SitesInCycleRotationColumn {
                get {
                    return this.columnSitesInCycleRotation;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn SecondsPauseCycleColumn {
                get {
                    return this.columnSecondsPauseCycle;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn TableRowsMultiSitePageColumn {
                get {
                    return this.columnTableRowsMultiSitePage;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn TableRowsDefaultPageColumn {
                get {
                    return this.columnTableRowsDefaultPage;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ActiveDirectoryIDColumn {
                get {
                    return this.columnActiveDirectoryID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn HomePhoneNumberColumn {
                get {
                    return this.columnHomePhoneNumber;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn WorkPhoneNumberColumn {
                get {
                    return this.columnWorkPhoneNumber;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn MobilePhoneNumberColumn {
                get {
                    return this.columnMobilePhoneNumber;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn OfficeColumn {
                get {
                    return this.columnOffice;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn EmployeeNumberColumn {
                get {
                    return this.columnEmployeeNumber;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn SiteNameColumn {
                get {
                    return this.columnSiteName;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ZoneNameColumn {
                get {
                    return this.columnZoneName;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ZoneTimeColumn {
                get {
                    return this.columnZoneTime;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn FullNameColumn {
                get {
                    return this.columnFullName;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.ComponentModel.Browsable(false)]
            public int Count {
                get {
                    return this.Rows.Count;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AccountsRow this[int index] {
                get {
                    return ((AccountsRow)(this.Rows[index]));
                }
            }
            
            public event AccountsRowChangeEventHandler AccountsRowChanging;
            
            public event AccountsRowChangeEventHandler AccountsRowChanged;
            
            public event AccountsRowChangeEventHandler AccountsRowDeleting;
            
            public event AccountsRowChangeEventHandler AccountsRowDeleted;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void AddAccountsRow(AccountsRow row) {
                this.Rows.Add(row);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AccountsRow AddAccountsRow(string Uname, string FName, string LName, string Email, string Pnumber1, string Pnumber2, string Descp, int Role, string Password1, int Deleted, int Allowsmsgw, string Skypeuser, string Msnuser, string Icquser, string Aoluser, int Modulenumber, int Getalerts, int CurrentTAG, int TagReset, int SMSLength, int Site, int DashboardMode, string UserColor, int SitesInCycleRotation, int SecondsPauseCycle, int TableRowsMultiSitePage, int TableRowsDefaultPage, string ActiveDirectoryID, string HomePhoneNumber, string WorkPhoneNumber, string MobilePhoneNumber, string Office, string EmployeeNumber, string SiteName, string ZoneName, string ZoneTime, string FullName) {
                AccountsRow rowAccountsRow = ((AccountsRow)(this.NewRow()));
                object[] columnValuesArray = new object[] {
                        null,
                        Uname,
                        FName,
                        LName,
                        Email,
                        Pnumber1,
                        Pnumber2,
                        Descp,
                        Role,
                        Password1,
                        Deleted,
                        Allowsmsgw,
                        Skypeuser,
                        Msnuser,
                        Icquser,
                        Aoluser,
                        Modulenumber,
                        Getalerts,
                        CurrentTAG,
                        TagReset,
                        SMSLength,
                        Site,
                        DashboardMode,
                        UserColor,
                        SitesInCycleRotation,
                        SecondsPauseCycle,
                        TableRowsMultiSitePage,
                        TableRowsDefaultPage,
                        ActiveDirectoryID,
                        HomePhoneNumber,
                        WorkPhoneNumber,
                        MobilePhoneNumber,
                        Office,
                        EmployeeNumber,
                        SiteName,
                        ZoneName,
                        ZoneTime,
                        FullName};
                rowAccountsRow.ItemArray = columnValuesArray;
                this.Rows.Add(rowAccountsRow);
                return rowAccountsRow;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AccountsRow FindByUnumber(int Unumber) {
                return ((AccountsRow)(this.Rows.Find(new object[] {
                            Unumber})));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public override global::System.Data.DataTable Clone() {
                AccountsDataTable cln = ((AccountsDataTable)(base.Clone()));
                cln.InitVars();
                return cln;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected override global::System.Data.DataTable CreateInstance() {
                return new AccountsDataTable();
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal void InitVars() {
                this.columnUnumber = base.Columns["Unumber"];
                this.columnUname = base.Columns["Uname"];
                this.columnFName = base.Columns["FName"];
                this.columnLName = base.Columns["LName"];
                this.columnEmail = base.Columns["Email"];
                this.columnPnumber1 = base.Columns["Pnumber1"];
                this.columnPnumber2 = base.Columns["Pnumber2"];
                this.columnDescp = base.Columns["Descp"];
                this.columnRole = base.Columns["Role"];
                this.columnPassword1 = base.Columns["Password1"];
                this.columnDeleted = base.Columns["Deleted"];
                this.columnAllowsmsgw = base.Columns["Allowsmsgw"];
                this.columnSkypeuser = base.Columns["Skypeuser"];
                this.columnMsnuser = base.Columns["Msnuser"];
                this.columnIcquser = base.Columns["Icquser"];
                this.columnAoluser = base.Columns["Aoluser"];
                this.columnModulenumber = base.Columns["Modulenumber"];
                this.columnGetalerts = base.Columns["Getalerts"];
                this.columnCurrentTAG = base.Columns["CurrentTAG"];
                this.columnTagReset = base.Columns["TagReset"];
                this.columnSMSLength = base.Columns["SMSLength"];
                this.columnSite = base.Columns["Site"];
                this.columnDashboardMode = base.Columns["DashboardMode"];
                this.columnUserColor = base.Columns["UserColor"];
                this.columnSitesInCycleRotation = base.Columns["SitesInCycleRotation"];
                this.columnSecondsPauseCycle = base.Columns["SecondsPauseCycle"];
                this.columnTableRowsMultiSitePage = base.Columns["TableRowsMultiSitePage"];
                this.columnTableRowsDefaultPage = base.Columns["TableRowsDefaultPage"];
                this.columnActiveDirectoryID = base.Columns["ActiveDirectoryID"];
                this.columnHomePhoneNumber = base.Columns["HomePhoneNumber"];
                this.columnWorkPhoneNumber = base.Columns["WorkPhoneNumber"];
                this.columnMobilePhoneNumber = base.Columns["MobilePhoneNumber"];
                this.columnOffice = base.Columns["Office"];
                this.columnEmployeeNumber = base.Columns["EmployeeNumber"];
                this.columnSiteName = base.Columns["SiteName"];
                this.columnZoneName = base.Columns["ZoneName"];
                this.columnZoneTime = base.Columns["ZoneTime"];
                this.columnFullName = base.Columns["FullName"];
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            private void InitClass() {
                this.columnUnumber = new global::System.Data.DataColumn("Unumber", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnUnumber);
                this.columnUname = new global::System.Data.DataColumn("Uname", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnUname);
                this.columnFName = new global::System.Data.DataColumn("FName", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnFName);
                this.columnLName = new global::System.Data.DataColumn("LName", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLName);
                this.columnEmail = new global::System.Data.DataColumn("Email", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnEmail);
                this.columnPnumber1 = new global::System.Data.DataColumn("Pnumber1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPnumber1);
                this.columnPnumber2 = new global::System.Data.DataColumn("Pnumber2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPnumber2);
                this.columnDescp = new global::System.Data.DataColumn("Descp", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnDescp);
                this.columnRole = new global::System.Data.DataColumn("Role", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRole);
                this.columnPassword1 = new global::System.Data.DataColumn("Password1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPassword1);
                this.columnDeleted = new global::System.Data.DataColumn("Deleted", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnDeleted);
                this.columnAllowsmsgw = new global::System.Data.DataColumn("Allowsmsgw", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAllowsmsgw);
                this.columnSkypeuser = new global::System.Data.DataColumn("Skypeuser", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSkypeuser);
                this.columnMsnuser = new global::System.Data.DataColumn("Msnuser", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnMsnuser);
                this.columnIcquser = new global::System.Data.DataColumn("Icquser", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnIcquser);
                this.columnAoluser = new global::System.Data.DataColumn("Aoluser", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAoluser);
                this.columnModulenumber = new global::System.Data.DataColumn("Modulenumber", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnModulenumber);
                this.columnGetalerts = new global::System.Data.DataColumn("Getalerts", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGetalerts);
                this.columnCurrentTAG = new global::System.Data.DataColumn("CurrentTAG", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnCurrentTAG);
                this.columnTagReset = new global::System.Data.DataColumn("TagReset", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTagReset);
                this.columnSMSLength = new global::System.Data.DataColumn("SMSLength", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSMSLength);
                this.columnSite = new global::System.Data.DataColumn("Site", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSite);
                this.columnDashboardMode = new global::System.Data.DataColumn("DashboardMode", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnDashboardMode);
                this.columnUserColor = new global::System.Data.DataColumn("UserColor", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnUserColor);
                this.columnSitesInCycleRotation = new global::System.Data.DataColumn("SitesInCycleRotation", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSitesInCycleRotation);
                this.columnSecondsPauseCycle = new global::System.Data.DataColumn("SecondsPauseCycle", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSecondsPauseCycle);
                this.columnTableRowsMultiSitePage = new global::System.Data.DataColumn("TableRowsMultiSitePage", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTableRowsMultiSitePage);
                this.columnTableRowsDefaultPage = new global::System.Data.DataColumn("TableRowsDefaultPage", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTableRowsDefaultPage);
                this.columnActiveDirectoryID = new global::System.Data.DataColumn("ActiveDirectoryID", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnActiveDirectoryID);
                this.columnHomePhoneNumber = new global::System.Data.DataColumn("HomePhoneNumber", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnHomePhoneNumber);
                this.columnWorkPhoneNumber = new global::System.Data.DataColumn("WorkPhoneNumber", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnWorkPhoneNumber);
                this.columnMobilePhoneNumber = new global::System.Data.DataColumn("MobilePhoneNumber", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnMobilePhoneNumber);
                this.columnOffice = new global::System.Data.DataColumn("Office", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnOffice);
                this.columnEmployeeNumber = new global::System.Data.DataColumn("EmployeeNumber", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnEmployeeNumber);
                this.columnSiteName = new global::System.Data.DataColumn("SiteName", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSiteName);
                this.columnZoneName = new global::System.Data.DataColumn("ZoneName", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnZoneName);
                this.columnZoneTime = new global::System.Data.DataColumn("ZoneTime", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnZoneTime);
                this.columnFullName = new global::System.Data.DataColumn("FullName", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnFullName);
                this.Constraints.Add(new global::System.Data.UniqueConstraint("Constraint1", new global::System.Data.DataColumn[] {
                                this.columnUnumber}, true));
                this.columnUnumber.AutoIncrement = true;
                this.columnUnumber.AutoIncrementSeed = -1;
                this.columnUnumber.AutoIncrementStep = -1;
                this.columnUnumber.AllowDBNull = false;
                this.columnUnumber.ReadOnly = true;
                this.columnUnumber.Unique = true;
                this.columnUname.MaxLength = 2147483647;
                this.columnFName.MaxLength = 2147483647;
                this.columnLName.MaxLength = 2147483647;
                this.columnEmail.MaxLength = 2147483647;
                this.columnPnumber1.MaxLength = 2147483647;
                this.columnPnumber2.MaxLength = 2147483647;
                this.columnDescp.MaxLength = 2147483647;
                this.columnPassword1.MaxLength = 2147483647;
                this.columnSkypeuser.MaxLength = 2147483647;
                this.columnMsnuser.MaxLength = 2147483647;
                this.columnIcquser.MaxLength = 2147483647;
                this.columnAoluser.MaxLength = 2147483647;
                this.columnUserColor.MaxLength = 2147483647;
                this.columnActiveDirectoryID.MaxLength = 2147483647;
                this.columnHomePhoneNumber.MaxLength = 2147483647;
                this.columnWorkPhoneNumber.MaxLength = 2147483647;
                this.columnMobilePhoneNumber.MaxLength = 2147483647;
                this.columnOffice.MaxLength = 2147483647;
                this.columnSiteName.MaxLength = 8000;
                this.columnZoneName.MaxLength = 8000;
                this.columnZoneTime.MaxLength = 8000;
                this.columnFullName.MaxLength = 8000;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AccountsRow NewAccountsRow() {
                return ((AccountsRow)(this.NewRow()));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new AccountsRow(builder);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected override global::System.Type GetRowType() {
                return typeof(AccountsRow);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected override void OnRowChanged(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanged(e);
                if ((this.AccountsRowChanged != null)) {
                    this.AccountsRowChanged(this, new AccountsRowChangeEvent(((AccountsRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected override void OnRowChanging(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanging(e);
                if ((this.AccountsRowChanging != null)) {
                    this.AccountsRowChanging(this, new AccountsRowChangeEvent(((AccountsRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected override void OnRowDeleted(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleted(e);
                if ((this.AccountsRowDeleted != null)) {
                    this.AccountsRowDeleted(this, new AccountsRowChangeEvent(((AccountsRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected override void OnRowDeleting(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleting(e);
                if ((this.AccountsRowDeleting != null)) {
                    this.AccountsRowDeleting(this, new AccountsRowChangeEvent(((AccountsRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void RemoveAccountsRow(AccountsRow row) {
                this.Rows.Remove(row);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public static global::System.Xml.Schema.XmlSchemaComplexType GetTypedTableSchema(global::System.Xml.Schema.XmlSchemaSet xs) {
                global::System.Xml.Schema.XmlSchemaComplexType type = new global::System.Xml.Schema.XmlSchemaComplexType();
                global::System.Xml.Schema.XmlSchemaSequence sequence = new global::System.Xml.Schema.XmlSchemaSequence();
                dsAccount ds = new dsAccount();
                global::System.Xml.Schema.XmlSchemaAny any1 = new global::System.Xml.Schema.XmlSchemaAny();
                any1.Namespace = "http://www.w3.org/2001/XMLSchema";
                any1.MinOccurs = new decimal(0);
                any1.MaxOccurs = decimal.MaxValue;
                any1.ProcessContents = global::System.Xml.Schema.XmlSchemaContentProcessing.Lax;
                sequence.Items.Add(any1);
                global::System.Xml.Schema.XmlSchemaAny any2 = new global::System.Xml.Schema.XmlSchemaAny();
                any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1";
                any2.MinOccurs = new decimal(1);
                any2.ProcessContents = global::System.Xml.Schema.XmlSchemaContentProcessing.Lax;
                sequence.Items.Add(any2);
                global::System.Xml.Schema.XmlSchemaAttribute attribute1 = new global::System.Xml.Schema.XmlSchemaAttribute();
                attribute1.Name = "namespace";
                attribute1.FixedValue = ds.Namespace;
                type.Attributes.Add(attribute1);
                global::System.Xml.Schema.XmlSchemaAttribute attribute2 = new global::System.Xml.Schema.XmlSchemaAttribute();
                attribute2.Name = "tableTypeName";
                attribute2.FixedValue = "AccountsDataTable";
                type.Attributes.Add(attribute2);
                type.Particle = sequence;
                global::System.Xml.Schema.XmlSchema dsSchema = ds.GetSchemaSerializable();
                if (xs.Contains(dsSchema.TargetNamespace)) {
                    global::System.IO.MemoryStream s1 = new global::System.IO.MemoryStream();
                    global::System.IO.MemoryStream s2 = new global::System.IO.MemoryStream();
                    try {
                        global::System.Xml.Schema.XmlSchema schema = null;
                        dsSchema.Write(s1);
                        for (global::System.Collections.IEnumerator schemas = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator(); schemas.MoveNext(); ) {
                            schema = ((global::System.Xml.Schema.XmlSchema)(schemas.Current));
                            s2.SetLength(0);
                            schema.Write(s2);
                            if ((s1.Length == s2.Length)) {
                                s1.Position = 0;
                                s2.Position = 0;
                                for (; ((s1.Position != s1.Length) 
                                            && (s1.ReadByte() == s2.ReadByte())); ) {
                                    ;
                                }
                                if ((s1.Position == s1.Length)) {
                                    return type;
                                }
                            }
                        }
                    }
                    finally {
                        if ((s1 != null)) {
                            s1.Close();
                        }
                        if ((s2 != null)) {
                            s2.Close();
                        }
                    }
                }
                xs.Add(dsSchema);
                return type;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class AccountsRow : global::System.Data.DataRow {
            
            private AccountsDataTable tableAccounts;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal AccountsRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableAccounts = ((AccountsDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Unumber {
                get {
                    return ((int)(this[this.tableAccounts.UnumberColumn]));
                }
                set {
                    this[this.tableAccounts.UnumberColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Uname {
                get {
                    if ((this.IsUnameNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.UnameColumn]));
                }
                set {
                    this[this.tableAccounts.UnameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string FName {
                get {
                    if ((this.IsFNameNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.FNameColumn]));
                }
                set {
                    this[this.tableAccounts.FNameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LName {
                get {
                    if ((this.IsLNameNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.LNameColumn]));
                }
                set {
                    this[this.tableAccounts.LNameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Email {
                get {
                    if ((this.IsEmailNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.EmailColumn]));
                }
                set {
                    this[this.tableAccounts.EmailColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Pnumber1 {
                get {
                    if ((this.IsPnumber1Null() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.Pnumber1Column]));
                }
                set {
                    this[this.tableAccounts.Pnumber1Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Pnumber2 {
                get {
                    if ((this.IsPnumber2Null() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.Pnumber2Column]));
                }
                set {
                    this[this.tableAccounts.Pnumber2Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Descp {
                get {
                    if ((this.IsDescpNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.DescpColumn]));
                }
                set {
                    this[this.tableAccounts.DescpColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Role {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.RoleColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Role\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.RoleColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Password1 {
                get {
                    if ((this.IsPassword1Null() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.Password1Column]));
                }
                set {
                    this[this.tableAccounts.Password1Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Deleted {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.DeletedColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Deleted\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.DeletedColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Allowsmsgw {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.AllowsmsgwColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Allowsmsgw\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.AllowsmsgwColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Skypeuser {
                get {
                    if ((this.IsSkypeuserNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.SkypeuserColumn]));
                }
                set {
                    this[this.tableAccounts.SkypeuserColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Msnuser {
                get {
                    if ((this.IsMsnuserNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.MsnuserColumn]));
                }
                set {
                    this[this.tableAccounts.MsnuserColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Icquser {
                get {
                    if ((this.IsIcquserNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.IcquserColumn]));
                }
                set {
                    this[this.tableAccounts.IcquserColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Aoluser {
                get {
                    if ((this.IsAoluserNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.AoluserColumn]));
                }
                set {
                    this[this.tableAccounts.AoluserColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Modulenumber {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.ModulenumberColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Modulenumber\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.ModulenumberColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Getalerts {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.GetalertsColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Getalerts\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.GetalertsColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int CurrentTAG {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.CurrentTAGColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'CurrentTAG\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.CurrentTAGColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int TagReset {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.TagResetColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'TagReset\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.TagResetColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int SMSLength {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.SMSLengthColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'SMSLength\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.SMSLengthColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Site {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.SiteColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Site\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.SiteColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int DashboardMode {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.DashboardModeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'DashboardMode\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.DashboardModeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string UserColor {
                get {
                    if ((this.IsUserColorNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.UserColorColumn]));
                }
                set {
                    this[this.tableAccounts.UserColorColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int SitesInCycleRotation {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.SitesInCycleRotationColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'SitesInCycleRotation\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.SitesInCycleRotationColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int SecondsPauseCycle {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.SecondsPauseCycleColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'SecondsPauseCycle\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.SecondsPauseCycleColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int TableRowsMultiSitePage {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.TableRowsMultiSitePageColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'TableRowsMultiSitePage\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.TableRowsMultiSitePageColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int TableRowsDefaultPage {
                get {
                    try {
                        return ((int)(this[this.tableAccounts.TableRowsDefaultPageColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'TableRowsDefaultPage\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.TableRowsDefaultPageColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string ActiveDirectoryID {
                get {
                    if ((this.IsActiveDirectoryIDNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.ActiveDirectoryIDColumn]));
                }
                set {
                    this[this.tableAccounts.ActiveDirectoryIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string HomePhoneNumber {
                get {
                    if ((this.IsHomePhoneNumberNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.HomePhoneNumberColumn]));
                }
                set {
                    this[this.tableAccounts.HomePhoneNumberColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string WorkPhoneNumber {
                get {
                    if ((this.IsWorkPhoneNumberNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.WorkPhoneNumberColumn]));
                }
                set {
                    this[this.tableAccounts.WorkPhoneNumberColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string MobilePhoneNumber {
                get {
                    if ((this.IsMobilePhoneNumberNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.MobilePhoneNumberColumn]));
                }
                set {
                    this[this.tableAccounts.MobilePhoneNumberColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Office {
                get {
                    try {
                        return ((string)(this[this.tableAccounts.OfficeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Office\' in table \'Accounts\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAccounts.OfficeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string EmployeeNumber {
                get {
                    if ((this.IsEmployeeNumberNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.EmployeeNumberColumn]));
                }
                set {
                    this[this.tableAccounts.EmployeeNumberColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string SiteName {
                get {
                    if ((this.IsSiteNameNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.SiteNameColumn]));
                }
                set {
                    this[this.tableAccounts.SiteNameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string ZoneName {
                get {
                    if ((this.IsZoneNameNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.ZoneNameColumn]));
                }
                set {
                    this[this.tableAccounts.ZoneNameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string ZoneTime {
                get {
                    if ((this.IsZoneTimeNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.ZoneTimeColumn]));
                }
                set {
                    this[this.tableAccounts.ZoneTimeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string FullName {
                get {
                    if ((this.IsFullNameNull() == true)) {
                        return global::System.String.Empty;
                    }
                    return ((string)(this[this.tableAccounts.FullNameColumn]));
                }
                set {
                    this[this.tableAccounts.FullNameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsUnameNull() {
                return this.IsNull(this.tableAccounts.UnameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetUnameNull() {
                this[this.tableAccounts.UnameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsFNameNull() {
                return this.IsNull(this.tableAccounts.FNameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetFNameNull() {
                this[this.tableAccounts.FNameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLNameNull() {
                return this.IsNull(this.tableAccounts.LNameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLNameNull() {
                this[this.tableAccounts.LNameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsEmailNull() {
                return this.IsNull(this.tableAccounts.EmailColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetEmailNull() {
                this[this.tableAccounts.EmailColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPnumber1Null() {
                return this.IsNull(this.tableAccounts.Pnumber1Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPnumber1Null() {
                this[this.tableAccounts.Pnumber1Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPnumber2Null() {
                return this.IsNull(this.tableAccounts.Pnumber2Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPnumber2Null() {
                this[this.tableAccounts.Pnumber2Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsDescpNull() {
                return this.IsNull(this.tableAccounts.DescpColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetDescpNull() {
                this[this.tableAccounts.DescpColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRoleNull() {
                return this.IsNull(this.tableAccounts.RoleColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRoleNull() {
                this[this.tableAccounts.RoleColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPassword1Null() {
                return this.IsNull(this.tableAccounts.Password1Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPassword1Null() {
                this[this.tableAccounts.Password1Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsDeletedNull() {
                return this.IsNull(this.tableAccounts.DeletedColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetDeletedNull() {
                this[this.tableAccounts.DeletedColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAllowsmsgwNull() {
                return this.IsNull(this.tableAccounts.AllowsmsgwColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAllowsmsgwNull() {
                this[this.tableAccounts.AllowsmsgwColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSkypeuserNull() {
                return this.IsNull(this.tableAccounts.SkypeuserColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSkypeuserNull() {
                this[this.tableAccounts.SkypeuserColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsMsnuserNull() {
                return this.IsNull(this.tableAccounts.MsnuserColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetMsnuserNull() {
                this[this.tableAccounts.MsnuserColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsIcquserNull() {
                return this.IsNull(this.tableAccounts.IcquserColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetIcquserNull() {
                this[this.tableAccounts.IcquserColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAoluserNull() {
                return this.IsNull(this.tableAccounts.AoluserColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAoluserNull() {
                this[this.tableAccounts.AoluserColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsModulenumberNull() {
                return this.IsNull(this.tableAccounts.ModulenumberColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetModulenumberNull() {
                this[this.tableAccounts.ModulenumberColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGetalertsNull() {
                return this.IsNull(this.tableAccounts.GetalertsColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGetalertsNull() {
                this[this.tableAccounts.GetalertsColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsCurrentTAGNull() {
                return this.IsNull(this.tableAccounts.CurrentTAGColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetCurrentTAGNull() {
                this[this.tableAccounts.CurrentTAGColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsTagResetNull() {
                return this.IsNull(this.tableAccounts.TagResetColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetTagResetNull() {
                this[this.tableAccounts.TagResetColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSMSLengthNull() {
                return this.IsNull(this.tableAccounts.SMSLengthColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSMSLengthNull() {
                this[this.tableAccounts.SMSLengthColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSiteNull() {
                return this.IsNull(this.tableAccounts.SiteColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSiteNull() {
                this[this.tableAccounts.SiteColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsDashboardModeNull() {
                return this.IsNull(this.tableAccounts.DashboardModeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetDashboardModeNull() {
                this[this.tableAccounts.DashboardModeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsUserColorNull() {
                return this.IsNull(this.tableAccounts.UserColorColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetUserColorNull() {
                this[this.tableAccounts.UserColorColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSitesInCycleRotationNull() {
                return this.IsNull(this.tableAccounts.SitesInCycleRotationColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSitesInCycleRotationNull() {
                this[this.tableAccounts.SitesInCycleRotationColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSecondsPauseCycleNull() {
                return this.IsNull(this.tableAccounts.SecondsPauseCycleColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSecondsPauseCycleNull() {
                this[this.tableAccounts.SecondsPauseCycleColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsTableRowsMultiSitePageNull() {
                return this.IsNull(this.tableAccounts.TableRowsMultiSitePageColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetTableRowsMultiSitePageNull() {
                this[this.tableAccounts.TableRowsMultiSitePageColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsTableRowsDefaultPageNull() {
                return this.IsNull(this.tableAccounts.TableRowsDefaultPageColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetTableRowsDefaultPageNull() {
                this[this.tableAccounts.TableRowsDefaultPageColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsActiveDirectoryIDNull() {
                return this.IsNull(this.tableAccounts.ActiveDirectoryIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetActiveDirectoryIDNull() {
                this[this.tableAccounts.ActiveDirectoryIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsHomePhoneNumberNull() {
                return this.IsNull(this.tableAccounts.HomePhoneNumberColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetHomePhoneNumberNull() {
                this[this.tableAccounts.HomePhoneNumberColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsWorkPhoneNumberNull() {
                return this.IsNull(this.tableAccounts.WorkPhoneNumberColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetWorkPhoneNumberNull() {
                this[this.tableAccounts.WorkPhoneNumberColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsMobilePhoneNumberNull() {
                return this.IsNull(this.tableAccounts.MobilePhoneNumberColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetMobilePhoneNumberNull() {
                this[this.tableAccounts.MobilePhoneNumberColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsOfficeNull() {
                return this.IsNull(this.tableAccounts.OfficeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetOfficeNull() {
                this[this.tableAccounts.OfficeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsEmployeeNumberNull() {
                return this.IsNull(this.tableAccounts.EmployeeNumberColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetEmployeeNumberNull() {
                this[this.tableAccounts.EmployeeNumberColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSiteNameNull() {
                return this.IsNull(this.tableAccounts.SiteNameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSiteNameNull() {
                this[this.tableAccounts.SiteNameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsZoneNameNull() {
                return this.IsNull(this.tableAccounts.ZoneNameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetZoneNameNull() {
                this[this.tableAccounts.ZoneNameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsZoneTimeNull() {
                return this.IsNull(this.tableAccounts.ZoneTimeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetZoneTimeNull() {
                this[this.tableAccounts.ZoneTimeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsFullNameNull() {
                return this.IsNull(this.tableAccounts.FullNameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetFullNameNull() {
                this[this.tableAccounts.FullNameColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Row event argument class
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class AccountsRowChangeEvent : global::System.EventArgs {
            
            private AccountsRow eventRow;

            private global::System.Data.DataRowAction eventAction;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AccountsRowChangeEvent(AccountsRow row, global::System.Data.DataRowAction action) {
                this.eventRow = row;
                this.eventAction = action;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AccountsRow Row {
                get {
                    return this.eventRow;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataRowAction Action {
                get {
                    return this.eventAction;
                }
            }
        }
    }
}
