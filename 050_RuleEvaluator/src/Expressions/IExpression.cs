/*
 * Declares what a rule expression offers: evaluation against a context, a complexity score and
 * preprocessing.
 */
using RuleEvaluator.Builder.ExpressionBuilders;

namespace RuleEvaluator.Expressions
{
    public interface IExpression
    {
        bool Evaluate(IContext<ConditionKey> context);
        double ComplexityScore();
        void PreProcess();
    }
}
