/*
 * Turns one condition row into an expression tree: a Type of 0 gives an OR node and a Type of 1
 * gives an AND node, and either node's children come from the Conditions_ArrayDB rows whose
 * CCNumber equals the condition's Number. Each child row is sent, by its own Type code, to the
 * matching builder on an ExpressionBuilderFactory that shares this object's data context. An
 * unknown condition Type or row Type throws, so no partial tree is returned.
 */
namespace RuleEvaluator.Builder
{
    using Data;
    using Expressions;
    using ExpressionBuilders;
    using System;
    using System.Collections.Generic;
    using System.Linq;

    /// <summary>
    /// This class builds a Condition object, using the excepction builders, given an 
    /// id and the condition data (defined in the Condition sql).
    /// </summary>
    internal class ConditionBuilder
    {
        /// <summary>
        /// The data context that is passed to every factory created here and queried for a
        /// condition's child rows.
        /// </summary>
        private ConditionDataDataContext m_cddc;

         /// <summary>
        /// This Ctor gets a ConditionDataDC 
        /// </summary>
        public ConditionBuilder(ConditionDataDataContext cddc)
        {
            m_cddc = cddc;
        }

        /// <summary>
        /// This method gets a Condition object and returns a parent Expression according 
        /// to the interface.
        /// </summary>
        public IExpression ConvertConditionToExpression(ConditionDB condition)
        {
            CompositeExpression expression;

            // The Type code picks the operator. For example, a row with Type 1 and three child
            // rows becomes an AndOpExpression with three children.
            if (condition.Type == 0)
            { 
                expression = new OrOpExpression(GetExpressionsForCondition(condition));
            }
            else if (condition.Type == 1)
            {
                expression = new AndOpExpression(GetExpressionsForCondition(condition));
            }
            else
            {
                // A Type such as 2 throws here, before any child rows are queried.
                throw new Exception("[ConditionBuilder:ConvertConditionToExpression] - Could not recognize Condition type for condition Id" + condition.Number);
            }

            return expression;
        }

        /// <summary>
        /// This method gets a Condition row and returns an array of relevant Expressions 
        /// according to the interface.
        /// </summary>
        private IExpression[] GetExpressionsForCondition(ConditionDB condition)
        {
            // This is a deferred query, so it runs only when the foreach enumerates it. If it
            // finds no rows, the result is a composite with no children; by their Evaluate loops,
            // an empty AND then yields true and an empty OR yields false.
            var pts = from b in m_cddc.Conditions_ArrayDBs
                      where b.CCNumber == condition.Number
                      select b;

            List<IExpression> exps = new List<IExpression>();

            // A new factory, with all of its builders, is created on every call, once for each
            // condition converted.
            ExpressionBuilderFactory ebf = new ExpressionBuilderFactory(this.m_cddc);

            foreach (Conditions_ArrayDB expRow in pts)
            {
                IExpression exp = null;
                // The row's integer Type is compared with ConditionTypeEnum values cast to int, so
                // the stored codes must match the enum's numbers.
                switch (expRow.Type)
                {
                    case (int)ConditionTypeEnum.SOURCE:
                        exp = ebf.SourceExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.SUBJECT:
                        exp = ebf.SubjectExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.BODY:
                        exp = ebf.BodyExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.DESTINATION:
                        exp = ebf.DestinationExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.DEVICE_OR_PROCESS:
                    // Both the DEVICE_OR_PROCESS and PROCESS codes go to the same builder and
                    // therefore to the same ConditionKey.
                    case (int)ConditionTypeEnum.PROCESS:
                        exp = ebf.DeviceOrProcessExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.CLASSIFICATION:
                        exp = ebf.ClassificationExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.SERVICE:
                        exp = ebf.ServiceExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.CONDITION:
                        exp = ebf.ConditionExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.PARAMETER:
                        exp = ebf.ParameterExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.INCIDENT:
                        exp = ebf.IncidentExpressionBuilder.BuildExpression(expRow);
                        break;
                    case (int)ConditionTypeEnum.TIMEFRAME:
                        exp = ebf.TimeFrameExpressionBuilder.BuildExpression(expRow);
                        break;
                    default:
                        // Throwing mid-loop discards any children already built for this
                        // condition.
                        throw new Exception("Unknown condition type code");
                }
                exps.Add(exp);
            }
            // Children keep the query's order here; the AND and OR PreProcess methods later sort
            // them by complexity.
            return exps.ToArray();
        }
    }
}
