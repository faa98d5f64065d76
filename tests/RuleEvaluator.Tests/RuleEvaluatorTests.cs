using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using RuleEvaluator;
using RuleEvaluator.Builder.ExpressionBuilders;
using Xunit;

// Runs against the SQL Server stand-in that test.sh starts (stubs/SqlServer/start.sh) on 127.0.0.1.
// One class: the rule evaluator is a singleton over the whole Conditions table.
public class RuleEvaluatorTests
{
    const string Connection = "Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa";

    static RuleEvaluatorTests()
    {
        RuleEvaluator.RuleEvaluator.connectionString = Connection;
    }

    static int Scalar(string sql, params object[] values)
    {
        using (var connection = new SqlConnection(Connection))
        using (var cmd = new SqlCommand(sql + "; SELECT CAST(SCOPE_IDENTITY() AS int)", connection))
        {
            for (int i = 0; i < values.Length; i++)
                cmd.Parameters.AddWithValue("@p" + i, values[i] ?? DBNull.Value);
            connection.Open();
            object id = cmd.ExecuteScalar();
            return id is DBNull ? 0 : Convert.ToInt32(id);
        }
    }

    static int NewCondition(int type)
    {
        return Scalar("INSERT INTO Conditions (Name, Description, Type) VALUES (@p0, 'test', @p1)", "cond " + Guid.NewGuid().ToString("N"), type);
    }

    static void AddRow(int condition, ConditionTypeEnum type, int? obj, int op, string value)
    {
        Scalar("INSERT INTO Conditions_Array (CCNumber, Type, Object, Operator, Value) VALUES (@p0, @p1, @p2, @p3, @p4)", condition, (int)type, obj, op, value);
    }

    static void Delete(params int[] conditions)
    {
        foreach (int c in conditions)
        {
            Scalar("DELETE FROM Conditions_Array WHERE CCNumber = @p0", c);
            Scalar("DELETE FROM Conditions WHERE Number = @p0", c);
        }
    }

    static Exception Build()
    {
        try { RuleEvaluator.RuleEvaluator.Instance.BuildAllConditions(); return null; }
        catch (Exception e) { return e; }
    }

    [Fact]
    public void EvaluatesAConditionOnAContextAndRefusesCycles()
    {
        // AND of: source equals the object's name, variable "Load" above 50, and a nested OR condition
        // whose one row is a regex on the subject.
        string source = "alerts" + Guid.NewGuid().ToString("N") + "@example.com";
        int obj = Scalar("INSERT INTO Objects (Otype, Tobject) VALUES (1, @p0)", source);
        string parameter = "Load" + Guid.NewGuid().ToString("N");
        int param = Scalar("INSERT INTO TBL_Global_Parameters (Name, Type) VALUES (@p0, 1)", parameter);
        int nested = NewCondition(0);
        AddRow(nested, ConditionTypeEnum.SUBJECT, 0, 9, "^Disk [0-9]+% full$");
        int main = NewCondition(1);
        AddRow(main, ConditionTypeEnum.SOURCE, obj, 1, source);
        AddRow(main, ConditionTypeEnum.PARAMETER, param, 3, "50");
        AddRow(main, ConditionTypeEnum.CONDITION, nested, 1, "nested");
        // a condition that nests itself, and two that nest each other
        int self = NewCondition(0);
        AddRow(self, ConditionTypeEnum.CONDITION, self, 1, "self");
        int a = NewCondition(0), b = NewCondition(0);
        AddRow(a, ConditionTypeEnum.CONDITION, b, 1, "b");
        AddRow(b, ConditionTypeEnum.CONDITION, a, 1, "a");
        try
        {
            Exception error = Build();
            Assert.NotNull(error);
            Assert.Contains("Found cycle when tryin to add dependency from " + self + " to " + self, error.Message);
            Assert.Matches("Found cycle when tryin to add dependency from (" + a + " to " + b + "|" + b + " to " + a + ")\\b", error.Message);
            var evaluator = RuleEvaluator.RuleEvaluator.Instance;
            Assert.Throws<Exception>(() => evaluator.EvaluateCondition(self, new Context()));

            Func<string, string, int, bool> evaluate = (src, subject, load) =>
            {
                var context = new Context();
                context.SetValue(new ConditionKey(ConditionTypeEnum.SOURCE), src);
                context.SetValue(new ConditionKey(ConditionTypeEnum.SUBJECT), subject);
                context.SetParameters(new Dictionary<string, object> { { parameter, load } });
                return evaluator.EvaluateCondition(main, context);
            };
            Assert.True(evaluate(source.ToUpper(), "Disk 97% full", 80));
            Assert.False(evaluate(source, "Disk 97% full", 50));
            Assert.False(evaluate("other@example.com", "Disk 97% full", 80));
            Assert.False(evaluate(source, "Disk full", 80));

            // main already nests "nested": testing that edge keeps it, so the way back is a cycle
            Assert.False(evaluator.TestConditionsCyclic(main, nested));
            Assert.True(evaluator.TestConditionsCyclic(nested, main));
            Assert.False(evaluator.TestConditionsCyclic(nested, self));
        }
        finally
        {
            Delete(main, nested, self, a, b);
        }
    }
}
