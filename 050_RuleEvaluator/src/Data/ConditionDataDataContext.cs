namespace RuleEvaluator.Data
{
    using System;
    using System.Data.Linq;
    using System.Data.Linq.Mapping;

    /// <summary>
    /// LINQ to SQL context over the condition tables the builders read.
    /// </summary>
    public class ConditionDataDataContext : DataContext
    {
        public ConditionDataDataContext(string connection) : base(connection) { }

        public Table<ConditionDB> ConditionDBs { get { return GetTable<ConditionDB>(); } }
        public Table<Conditions_ArrayDB> Conditions_ArrayDBs { get { return GetTable<Conditions_ArrayDB>(); } }
        public Table<ObjectDB> ObjectDBs { get { return GetTable<ObjectDB>(); } }
        public Table<Incident> Incidents { get { return GetTable<Incident>(); } }
        public Table<TimeFrameDB> TimeFrameDBs { get { return GetTable<TimeFrameDB>(); } }
        public Table<GlobalParameterDB> GlobalParameterDBs { get { return GetTable<GlobalParameterDB>(); } }
    }

    /// <summary>A row of dbo.Conditions: Type 0 joins its rows with OR, 1 with AND.</summary>
    [Table(Name = "dbo.Conditions")]
    public class ConditionDB
    {
        [Column(DbType = "Int NOT NULL IDENTITY", IsPrimaryKey = true, IsDbGenerated = true)]
        public int Number { get; set; }
        [Column(DbType = "NVarChar(MAX)")]
        public string Name { get; set; }
        [Column(DbType = "NVarChar(MAX)")]
        public string Description { get; set; }
        [Column(DbType = "Int")]
        public int? Type { get; set; }
    }

    /// <summary>A row of dbo.Conditions_Array: one criterion of the condition CCNumber.</summary>
    [Table(Name = "dbo.Conditions_Array")]
    public class Conditions_ArrayDB
    {
        [Column(DbType = "Int NOT NULL IDENTITY", IsPrimaryKey = true, IsDbGenerated = true)]
        public int Number { get; set; }
        [Column(DbType = "Int")]
        public int? CCNumber { get; set; }
        [Column(DbType = "Int")]
        public int? Type { get; set; }
        [Column(DbType = "Int")]
        public int? Object { get; set; }
        [Column(DbType = "Int")]
        public int? Operator { get; set; }
        [Column(DbType = "NVarChar(MAX)")]
        public string Value { get; set; }
    }

    /// <summary>The columns of dbo.Incidents a service criterion reads.</summary>
    [Table(Name = "dbo.Incidents")]
    public class Incident
    {
        [Column(Name = "Number", DbType = "Int NOT NULL IDENTITY", IsPrimaryKey = true, IsDbGenerated = true)]
        public int Inumber { get; set; }
        [Column(DbType = "Int")]
        public int? IsProblem { get; set; }
    }

    /// <summary>A row of dbo.TBL_Global_Parameters: a variable criterion names its parameter by Number.</summary>
    [Table(Name = "dbo.TBL_Global_Parameters")]
    public class GlobalParameterDB
    {
        [Column(DbType = "Int NOT NULL IDENTITY", IsPrimaryKey = true, IsDbGenerated = true)]
        public int Number { get; set; }
        [Column(DbType = "NVarChar(100)")]
        public string Name { get; set; }
    }
}
