/*
 * Resolves a condition entry that points at another condition: Object holds the nested number,
 * which picks one ConditionDB record; the outer and nested numbers go to AddConditionDependency on
 * the shared RuleEvaluator instance before that record's expression is built and returned.
 */
using RuleEvaluator.Data;
using RuleEvaluator.Expressions;
using System;
using System.Linq;

namespace RuleEvaluator.Builder.ExpressionBuilders
{
    public class ConditionExpressionBuilder : ExpressionBuilder
    {
        public ConditionExpressionBuilder(ConditionDataDataContext cddc, ConditionKey keyType) : base(cddc, keyType)
        {

        }

        public override IExpression BuildExpression(Conditions_ArrayDB exp)
        {
            var nestedConditionId = exp.Object;

            if (!nestedConditionId.HasValue)
            {
                throw new Exception("Nested condition number is null");
            }

            // Single throws if no record, or more than one, has this number.
            var nestedCondition = m_cddc.ConditionDBs.Single(cond => cond.Number == nestedConditionId);
            RuleEvaluator.Instance.AddConditionDependency(exp.CCNumber.Value, nestedConditionId.Value);

            return RuleEvaluator.Instance.BuildCondition(nestedCondition).Expression;
        }
    }
}
